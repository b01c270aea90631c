' Exposes the payment dates and payment amounts of one tblStudyPayment item to a bound view, each
' value backed by a field on ItemModel. Every value setter follows one sequence: capture the old
' value, let ChangePropertyValue apply the new one and announce the value and its formatted text,
' then flag the item, its parent collection when attached, and this view model as modified before
' reporting through PropertyModified. Companion read-only properties derive display text, labels,
' visibility and tooltips, each first asking a User* hook and using a built-in default when the
' hook declines. Date fields also get an IsChecked flag that clears the date or sets it to today,
' and amounts are formatted as currency.
Imports System
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class StudyPaymentViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Properties "

    ''' <summary>
    ''' VSEditor ties this property to the PaymentDate10 column of tblStudyPayment; in design mode
    ''' the getter returns a fixed date before ItemModel is consulted, so no model is needed there.
    ''' </summary>
    <VSEditor("tblStudyPayment", "PaymentDate10")>
    Public Property PaymentDate10() As DateTime?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            ' Without an ItemModel the date reads as empty, which makes PaymentDate10_IsChecked
            ' False and, under ShowNonZero, hides the field on screen.
            If ItemModel Is Nothing Then Return Nothing
            ' The If expression yields Nothing for an empty field and the field itself otherwise,
            ' so the result always equals ItemModel.PaymentDate10.
            Return If(ItemModel.PaymentDate10.HasValue, ItemModel.PaymentDate10, Nothing)
        End Get
        Set(propval As DateTime?)
            ' Read before the change so PropertyModified receives the prior value, for example
            ' Nothing when a first date is entered.
            Dim oldval As DateTime? = ItemModel.PaymentDate10
            ' The value and its formatted text are announced only when ChangePropertyValue reports
            ' that the value actually changed.
            If MyBase.ChangePropertyValue(ItemModel.PaymentDate10, propval, "PaymentDate10") Then
                RaisePropertyChanged("PaymentDate10")
                RaisePropertyChanged("PaymentDate10_Formatted")
            End If
            ' These flags are set whether or not ChangePropertyValue reported a change, so
            ' assigning the same date again still marks the item, the attached collection and this
            ' view model as modified.
            ItemModel.MarkAsModified()
            ' ParentCollection is touched only while this view model is attached to a collection.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("PaymentDate10", oldval, True)
        End Set
    End Property
    Public ReadOnly Property PaymentDate10_Label() As String
        Get
            Dim str As String = ""
            ' UserGetLabelDsc fills str and returns True when it supplies a label; otherwise
            ' GetTextString looks up text under the field key, with "Payment Date 10" as its
            ' default.
            If Not UserGetLabelDsc("PaymentDate10", str) Then str = GetTextString("PaymentDate10", "Payment Date 10")
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the optional date: it is checked exactly when PaymentDate10 holds a value.
    ''' </summary>
    Public Property PaymentDate10_IsChecked() As Boolean
        Get
            Return PaymentDate10.HasValue
        End Get
        Set(value As Boolean)
            ' The old state is taken before assignment because the assignment below goes through
            ' the PaymentDate10 setter, which runs the full modification sequence of its own.
            Dim oldval As Boolean = PaymentDate10.HasValue
            If value = False Then
                PaymentDate10 = Nothing
            Else
                ' Checking stores today's date with the time cut to midnight and replaces any date
                ' already present; checking at 15:30 stores that same day at 00:00.
                PaymentDate10 = DateTime.Now.Date
            End If
            RaisePropertyChanged("PaymentDate10_IsChecked")
            ' Visibility is re-announced because the ShowNonZero rule in PaymentDate10_Visible
            ' depends on whether the date has a value.
            RaisePropertyChanged("PaymentDate10_Visible")
            PropertyModified("PaymentDate10_IsChecked", oldval, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate10_Visible() As Boolean
        Get
            ' The rule comes from UserCodeCheckVisibility for this field key; only ShowNonZero
            ' looks at the value itself.
            Select Case UserCodeCheckVisibility("PaymentDate10")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonZero
                    ' Outside the OnScreen view mode ShowNonZero always shows the field, so an
                    ' empty date still appears there.
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then Return True
                    If Not PaymentDate10.HasValue Then Return False
                    Return True
                ' Any visibility value other than the three handled ones hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentDate10_ToolTip() As String
        Get
            ' In Visual Basic, assigning to the property name inside Get sets its return value.
            PaymentDate10_ToolTip = UserDefinedToolTip("PaymentDate10")
            ' A Nothing string compares equal to "" in Visual Basic, so a hook returning Nothing
            ' also falls back to the default text.
            If PaymentDate10_ToolTip = "" Then PaymentDate10_ToolTip = "Enter PaymentDate10"
        End Get
    End Property

    ''' <summary>
    ''' Display text for PaymentDate11: the hook may supply it; otherwise a set date uses the
    ''' dd-MMM-yy pattern, so 5 March 2024 gives "05-Mar-24" under an English culture, and an empty
    ''' date gives "".
    ''' </summary>
    Public ReadOnly Property PaymentDate11_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("PaymentDate11", str) Then
                ' Month abbreviations follow CurrentUICulture here, whereas the amount formatting
                ' below calls String.Format without a provider and so uses the current culture.
                If PaymentDate11.HasValue Then str = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate11)
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same backing pattern as PaymentDate10, bound to the PaymentDate11 column; design mode again
    ''' returns the fixed date.
    ''' </summary>
    <VSEditor("tblStudyPayment", "PaymentDate11")>
    Public Property PaymentDate11() As DateTime?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            ' Equivalent to returning ItemModel.PaymentDate11 directly; an empty field stays
            ' Nothing.
            Return If(ItemModel.PaymentDate11.HasValue, ItemModel.PaymentDate11, Nothing)
        End Get
        Set(propval As DateTime?)
            ' Captured first so the change report carries the value held before
            ' ChangePropertyValue runs.
            Dim oldval As DateTime? = ItemModel.PaymentDate11
            If MyBase.ChangePropertyValue(ItemModel.PaymentDate11, propval, "PaymentDate11") Then
                RaisePropertyChanged("PaymentDate11")
                RaisePropertyChanged("PaymentDate11_Formatted")
            End If
            ' Runs even when the new date equals the old one, so the item is still marked as
            ' modified.
            ItemModel.MarkAsModified()
            ' A detached view model marks only itself and its item.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("PaymentDate11", oldval, True)
        End Set
    End Property
    Public ReadOnly Property PaymentDate11_Label() As String
        Get
            Dim str As String = ""
            ' Custom label from the hook wins; otherwise the text lookup for "PaymentDate11"
            ' applies, defaulting to "Payment Date 11".
            If Not UserGetLabelDsc("PaymentDate11", str) Then str = GetTextString("PaymentDate11", "Payment Date 11")
            Return str
        End Get
    End Property

    Public Property PaymentDate11_IsChecked() As Boolean
        Get
            Return PaymentDate11.HasValue
        End Get
        Set(value As Boolean)
            ' HasValue is read through the PaymentDate11 getter, so in design mode it reports True
            ' because of the fixed date.
            Dim oldval As Boolean = PaymentDate11.HasValue
            If value = False Then
                ' Unchecking clears the date through the setter, after which
                ' PaymentDate11_Formatted becomes "" and the on-screen ShowNonZero rule hides the
                ' field.
                PaymentDate11 = Nothing
            Else
                PaymentDate11 = DateTime.Now.Date
            End If
            RaisePropertyChanged("PaymentDate11_IsChecked")
            ' Announced here since unchecking can change the ShowNonZero result.
            RaisePropertyChanged("PaymentDate11_Visible")
            PropertyModified("PaymentDate11_IsChecked", oldval, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate11_Visible() As Boolean
        Get
            ' AlwaysHide and AlwaysShow ignore the date; ShowNonZero hides an empty date only in
            ' the OnScreen view mode.
            Select Case UserCodeCheckVisibility("PaymentDate11")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonZero
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then Return True
                    ' On screen, an empty PaymentDate11 is hidden; any set date, however early,
                    ' counts as non-zero.
                    If Not PaymentDate11.HasValue Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentDate11_ToolTip() As String
        Get
            ' The hook's tooltip is used unless it is empty, in which case "Enter PaymentDate11"
            ' is returned.
            PaymentDate11_ToolTip = UserDefinedToolTip("PaymentDate11")
            If PaymentDate11_ToolTip = "" Then PaymentDate11_ToolTip = "Enter PaymentDate11"
        End Get
    End Property

    ''' <summary>
    ''' Display text for PaymentDate12; with a two-digit year, 31 December 2023 formats as
    ''' "31-Dec-23" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property PaymentDate12_Formatted() As String
        Get
            Dim str As String = ""
            ' When the hook returns True its text is used as is, even for an empty date.
            If Not UserGetFormattedValue("PaymentDate12", str) Then
                If PaymentDate12.HasValue Then str = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate12)
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' VSEditor binds this property to the PaymentDate12 column; reads and writes go straight to
    ''' ItemModel.PaymentDate12.
    ''' </summary>
    <VSEditor("tblStudyPayment", "PaymentDate12")>
    Public Property PaymentDate12() As DateTime?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            Return If(ItemModel.PaymentDate12.HasValue, ItemModel.PaymentDate12, Nothing)
        End Get
        Set(propval As DateTime?)
            ' The prior date is kept for PropertyModified before ChangePropertyValue alters the
            ' field.
            Dim oldval As DateTime? = ItemModel.PaymentDate12
            If MyBase.ChangePropertyValue(ItemModel.PaymentDate12, propval, "PaymentDate12") Then
                RaisePropertyChanged("PaymentDate12")
                RaisePropertyChanged("PaymentDate12_Formatted")
            End If
            ' The item, the attached collection and this view model are flagged here regardless of
            ' whether the date really changed.
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("PaymentDate12", oldval, True)
        End Set
    End Property
    Public ReadOnly Property PaymentDate12_Label() As String
        Get
            Dim str As String = ""
            ' The fallback text lookup uses the key "PaymentDate12" with "Payment Date 12" as
            ' default.
            If Not UserGetLabelDsc("PaymentDate12", str) Then str = GetTextString("PaymentDate12", "Payment Date 12")
            Return str
        End Get
    End Property

    Public Property PaymentDate12_IsChecked() As Boolean
        Get
            Return PaymentDate12.HasValue
        End Get
        Set(value As Boolean)
            ' Before: True if a date was set; this value is what PropertyModified reports for the
            ' checkbox.
            Dim oldval As Boolean = PaymentDate12.HasValue
            If value = False Then
                PaymentDate12 = Nothing
            Else
                ' Checking on any day stores that day at 00:00 and overwrites a date already held,
                ' so an older date is replaced by today's.
                PaymentDate12 = DateTime.Now.Date
            End If
            RaisePropertyChanged("PaymentDate12_IsChecked")
            RaisePropertyChanged("PaymentDate12_Visible")
            ' Reports the checkbox change separately from the date change the setter already
            ' reported.
            PropertyModified("PaymentDate12_IsChecked", oldval, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate12_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDate12")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonZero
                    ' Non-OnScreen modes always show this date under ShowNonZero, even when empty.
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then Return True
                    If Not PaymentDate12.HasValue Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentDate12_ToolTip() As String
        Get
            ' The hook's tooltip for "PaymentDate12", or the default "Enter PaymentDate12" when it
            ' is empty.
            PaymentDate12_ToolTip = UserDefinedToolTip("PaymentDate12")
            If PaymentDate12_ToolTip = "" Then PaymentDate12_ToolTip = "Enter PaymentDate12"
        End Get
    End Property

    ''' <summary>
    ''' Currency text for Payment2: the "c" format uses the current culture, so 1234.5 under en-US
    ''' gives "$1,234.50", and zero still formats as "$0.00".
    ''' </summary>
    Public ReadOnly Property Payment2_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("Payment2", str) Then
                str = String.Format("{0:c}", Payment2)
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable amount bound to the Payment2 column; in design mode it reads as 1.
    ''' </summary>
    <VSEditor("tblStudyPayment", "Payment2")>
    Public Property Payment2() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' Nothing converted to Decimal is 0, so with no ItemModel the amount reads as zero.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Payment2
        End Get
        Set(propval As Decimal)
            ' The prior amount is kept so PropertyModified can report the change from, say, 0 to
            ' 150.
            Dim oldval As Decimal = ItemModel.Payment2
            ' The value and its currency text are announced only when ChangePropertyValue reports
            ' a difference.
            If MyBase.ChangePropertyValue(ItemModel.Payment2, propval, "Payment2") Then
                RaisePropertyChanged("Payment2")
                RaisePropertyChanged("Payment2_Formatted")
            End If
            ' Marking runs unconditionally, so writing 150 over 150 still flags the item as
            ' modified.
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Payment2", oldval, True)
        End Set
    End Property
    Public ReadOnly Property Payment2_Label() As String
        Get
            Dim str As String = ""
            ' The label comes from the hook, or from the text lookup with "Payment 2" as default.
            If Not UserGetLabelDsc("Payment2", str) Then str = GetTextString("Payment2", "Payment 2")
            Return str
        End Get
    End Property

    Public ReadOnly Property Payment2_Visible() As Boolean
        Get
            ' For amounts, ShowNonZero means not equal to zero.
            Select Case UserCodeCheckVisibility("Payment2")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonZero
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then Return True
                    ' On screen, 0 hides the field and 0.01 shows it; negative amounts are
                    ' non-zero and stay visible.
                    If Payment2 = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment2_ToolTip() As String
        Get
            ' The hook's tooltip if it is non-empty; otherwise "Enter Payment2".
            Payment2_ToolTip = UserDefinedToolTip("Payment2")
            If Payment2_ToolTip = "" Then Payment2_ToolTip = "Enter Payment2"
        End Get
    End Property

    Public ReadOnly Property Payment3_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("Payment3", str) Then
                ' With no provider, String.Format formats 99.999 as "$100.00" under en-US, because
                ' the currency format rounds to the culture's two decimal places.
                str = String.Format("{0:c}", Payment3)
            End If
            Return str
        End Get
    End Property

    <VSEditor("tblStudyPayment", "Payment3")>
    Public Property Payment3() As Decimal
        Get
            ' Design mode reads Payment3 as 1, so ShowNonZero shows the field there.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Payment3
        End Get
        Set(propval As Decimal)
            ' The value held before the write goes to PropertyModified as the old value.
            Dim oldval As Decimal = ItemModel.Payment3
            If MyBase.ChangePropertyValue(ItemModel.Payment3, propval, "Payment3") Then
                RaisePropertyChanged("Payment3")
                RaisePropertyChanged("Payment3_Formatted")
            End If
            ItemModel.MarkAsModified()
            ' Only an attached view model propagates the modified flag to its collection.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Payment3", oldval, True)
        End Set
    End Property
    Public ReadOnly Property Payment3_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("Payment3", str) Then str = GetTextString("Payment3", "Payment 3")
            Return str
        End Get
    End Property

    ''' <summary>
    ''' An amount of 0 is hidden on screen under ShowNonZero; in other view modes it is shown.
    ''' </summary>
    Public ReadOnly Property Payment3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Payment3")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonZero
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then Return True
                    ' Comparison is exact, so an amount stored as 0.00 also counts as zero.
                    If Payment3 = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment3_ToolTip() As String
        Get
            ' A Nothing or "" result from UserDefinedToolTip yields "Enter Payment3".
            Payment3_ToolTip = UserDefinedToolTip("Payment3")
            If Payment3_ToolTip = "" Then Payment3_ToolTip = "Enter Payment3"
        End Get
    End Property

    Public ReadOnly Property Payment4_Formatted() As String
        Get
            Dim str As String = ""
            ' If the hook declines, Payment4 is shown as currency; -20 under en-US gives
            ' "-$20.00", the negative pattern of that culture.
            If Not UserGetFormattedValue("Payment4", str) Then
                str = String.Format("{0:c}", Payment4)
            End If
            Return str
        End Get
    End Property

    <VSEditor("tblStudyPayment", "Payment4")>
    Public Property Payment4() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' Returns 0 with no ItemModel, which formats as zero currency and is hidden on screen
            ' under ShowNonZero.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Payment4
        End Get
        Set(propval As Decimal)
            Dim oldval As Decimal = ItemModel.Payment4
            ' ChangePropertyValue writes the new amount into ItemModel.Payment4 and reports
            ' whether it differed.
            If MyBase.ChangePropertyValue(ItemModel.Payment4, propval, "Payment4") Then
                RaisePropertyChanged("Payment4")
                RaisePropertyChanged("Payment4_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            ' Set after the item and collection flags, just before the change report.
            Modified = True
            PropertyModified("Payment4", oldval, True)
        End Set
    End Property
    Public ReadOnly Property Payment4_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("Payment4", str) Then str = GetTextString("Payment4", "Payment 4")
            Return str
        End Get
    End Property

    Public ReadOnly Property Payment4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Payment4")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonZero
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then Return True
                    ' On screen, Payment4 = 0 hides the field; 250 shows it.
                    If Payment4 = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment4_ToolTip() As String
        Get
            ' Tooltip for Payment4 from the hook, defaulting to "Enter Payment4".
            Payment4_ToolTip = UserDefinedToolTip("Payment4")
            If Payment4_ToolTip = "" Then Payment4_ToolTip = "Enter Payment4"
        End Get
    End Property

    Public ReadOnly Property Payment5_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("Payment5", str) Then
                ' Currency text for Payment5 in the current culture, e.g. 1000 under en-GB gives
                ' "£1,000.00".
                str = String.Format("{0:c}", Payment5)
            End If
            Return str
        End Get
    End Property

    <VSEditor("tblStudyPayment", "Payment5")>
    Public Property Payment5() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Payment5
        End Get
        Set(propval As Decimal)
            ' Captured before the change so the report carries the amount as it was.
            Dim oldval As Decimal = ItemModel.Payment5
            If MyBase.ChangePropertyValue(ItemModel.Payment5, propval, "Payment5") Then
                RaisePropertyChanged("Payment5")
                RaisePropertyChanged("Payment5_Formatted")
            End If
            ' Runs whether or not the amount changed, keeping the item flagged once written.
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Payment5", oldval, True)
        End Set
    End Property
    Public ReadOnly Property Payment5_Label() As String
        Get
            Dim str As String = ""
            ' Label lookup for Payment5 with "Payment 5" as the final default.
            If Not UserGetLabelDsc("Payment5", str) Then str = GetTextString("Payment5", "Payment 5")
            Return str
        End Get
    End Property

    Public ReadOnly Property Payment5_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Payment5")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonZero
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then Return True
                    ' A zero Payment5 is hidden on screen; any other amount, including a negative
                    ' one, is shown.
                    If Payment5 = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment5_ToolTip() As String
        Get
            ' The hook tooltip for Payment5, or "Enter Payment5" when it gives nothing.
            Payment5_ToolTip = UserDefinedToolTip("Payment5")
            If Payment5_ToolTip = "" Then Payment5_ToolTip = "Enter Payment5"
        End Get
    End Property

    Public ReadOnly Property Payment6_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("Payment6", str) Then
                ' Payment6 is formatted as currency only when the hook supplies no text.
                str = String.Format("{0:c}", Payment6)
            End If
            Return str
        End Get
    End Property

    <VSEditor("tblStudyPayment", "Payment6")>
    Public Property Payment6() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Payment6
        End Get
        Set(propval As Decimal)
            ' The earlier amount is saved for PropertyModified.
            Dim oldval As Decimal = ItemModel.Payment6
            If MyBase.ChangePropertyValue(ItemModel.Payment6, propval, "Payment6") Then
                RaisePropertyChanged("Payment6")
                RaisePropertyChanged("Payment6_Formatted")
            End If
            ItemModel.MarkAsModified()
            ' Collection-level modification is raised only while attached.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Payment6", oldval, True)
        End Set
    End Property
    Public ReadOnly Property Payment6_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("Payment6", str) Then str = GetTextString("Payment6", "Payment 6")
            Return str
        End Get
    End Property

    Public ReadOnly Property Payment6_Visible() As Boolean
        Get
            ' The rule from UserCodeCheckVisibility for "Payment6" picks the branch; unlisted
            ' rules hide the field.
            Select Case UserCodeCheckVisibility("Payment6")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonZero
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then Return True
                    ' On screen, a zero Payment6 hides the field.
                    If Payment6 = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment6_ToolTip() As String
        Get
            ' Tooltip from the hook, else "Enter Payment6".
            Payment6_ToolTip = UserDefinedToolTip("Payment6")
            If Payment6_ToolTip = "" Then Payment6_ToolTip = "Enter Payment6"
        End Get
    End Property

    Public ReadOnly Property Payment7_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("Payment7", str) Then
                ' Currency text for Payment7 in the current culture unless the hook provides its
                ' own.
                str = String.Format("{0:c}", Payment7)
            End If
            Return str
        End Get
    End Property

    <VSEditor("tblStudyPayment", "Payment7")>
    Public Property Payment7() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Payment7
        End Get
        Set(propval As Decimal)
            ' Kept so PropertyModified reports the amount held before this write.
            Dim oldval As Decimal = ItemModel.Payment7
            If MyBase.ChangePropertyValue(ItemModel.Payment7, propval, "Payment7") Then
                RaisePropertyChanged("Payment7")
                RaisePropertyChanged("Payment7_Formatted")
            End If
            ' The item, collection and view-model flags are set even for an unchanged value.
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Payment7", oldval, True)
        End Set
    End Property
    Public ReadOnly Property Payment7_Label() As String
        Get
            Dim str As String = ""
            ' Custom label for Payment7, else the text lookup defaulting to "Payment 7".
            If Not UserGetLabelDsc("Payment7", str) Then str = GetTextString("Payment7", "Payment 7")
            Return str
        End Get
    End Property

    Public ReadOnly Property Payment7_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Payment7")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonZero
                    ' Outside OnScreen the amount is always shown under ShowNonZero, even when 0.
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then Return True
                    If Payment7 = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment7_ToolTip() As String
        Get
            ' Falls back to "Enter Payment7" when the hook gives an empty tooltip.
            Payment7_ToolTip = UserDefinedToolTip("Payment7")
            If Payment7_ToolTip = "" Then Payment7_ToolTip = "Enter Payment7"
        End Get
    End Property

    Public ReadOnly Property Payment8_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("Payment8", str) Then
                ' Currency text for Payment8; 0 formats as "$0.00" under en-US even though the
                ' on-screen ShowNonZero rule hides it.
                str = String.Format("{0:c}", Payment8)
            End If
            Return str
        End Get
    End Property

    <VSEditor("tblStudyPayment", "Payment8")>
    Public Property Payment8() As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Payment8
        End Get
        Set(propval As Decimal)
            ' The amount before the write, passed to PropertyModified.
            Dim oldval As Decimal = ItemModel.Payment8
            If MyBase.ChangePropertyValue(ItemModel.Payment8, propval, "Payment8") Then
                RaisePropertyChanged("Payment8")
                RaisePropertyChanged("Payment8_Formatted")
            End If
            ' Flags the item modified regardless of whether ChangePropertyValue found a
            ' difference.
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Payment8", oldval, True)
        End Set
    End Property
    Public ReadOnly Property Payment8_Label() As String
        Get
            Dim str As String = ""
            ' Label for Payment8 from the hook, or the lookup with "Payment 8" as default.
            If Not UserGetLabelDsc("Payment8", str) Then str = GetTextString("Payment8", "Payment 8")
            Return str
        End Get
    End Property

    Public ReadOnly Property Payment8_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Payment8")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowNonZero
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then Return True
                    ' On screen, Payment8 = 0 hides the field; any non-zero amount shows it.
                    If Payment8 = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

End Class
