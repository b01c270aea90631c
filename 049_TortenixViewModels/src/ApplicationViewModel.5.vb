' Exposes one nullable date field and a run of currency amount fields of the underlying item model
' to a bound view. Each field comes as a group: the value itself, plus derived label, visibility,
' tooltip and formatted-text properties. Reads go straight to ItemModel, except at design time,
' when fixed sample values are returned. Writes go through ChangePropertyValue, raise
' notifications for the value and its formatted text, flag the item, this instance and an attached
' parent collection as modified, and finally pass old and new values to UserPropertyChanged and
' PropertyModified. Label, tooltip, visibility and formatted text each ask a User* hook first and
' fall back to a built-in default only when the hook gives nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

Partial Public Class ApplicationViewModel : Inherits ListModifyItemBaseViewModel

#Region "Base Properties"

    ''' <summary>
    ''' Nullable date where Nothing means no payment date. Both PaymentDate12_IsChecked and the
    ''' data-only visibility rule read Nothing as unset.
    ''' </summary>
    <VSEditor("tblApplication", "PaymentDate12")>
    Public Overloads Property PaymentDate12 As Date?
        Get
            ' At design time a fixed sample date is returned instead of reading the model.
            If Bootstrapper.isDesignMode Then Return #1/1/2000#
            ' The null-conditional access gives Nothing when ItemModel is not set, which this
            ' nullable property reports as no date.
            Return ItemModel?.PaymentDate12
        End Get
        Set(value As Date?)
            ' The old value is read before the change call so it can still reach
            ' UserPropertyChanged and PropertyModified at the end of the setter. Unlike the
            ' getter, the setter dereferences ItemModel without a null check, so an item model
            ' must be present before any assignment.
            Dim oldValue = ItemModel.PaymentDate12
            ' Notifications fire only when ChangePropertyValue returns True. The formatted
            ' companion is raised with the value so that bound text refreshes together with it.
            If Me.ChangePropertyValue(Of Date?)(ItemModel.PaymentDate12, value, "PaymentDate12") Then
                RaisePropertyChanged("PaymentDate12")
                RaisePropertyChanged("PaymentDate12_Formatted")
            End If
            ' From here on the steps run on every assignment, even one that ChangePropertyValue
            ' did not report as a change. Writing back the same date still marks the item, this
            ' instance and an attached parent collection as modified.
            ItemModel.MarkAsModified()
            ' ParentCollection is touched only when Attached, so a detached item updates only its
            ' own flags.
            If Attached Then ParentCollection.Modified = True ' let's parent collection know that the item has been modified
            Modified = True ' flags current instance has been modified
            ' UserPropertyChanged is evaluated first with the old and new dates, and its result
            ' becomes the third argument of PropertyModified. Both therefore run after the model
            ' already holds the new value.
            PropertyModified(Of Date?)("PaymentDate12", oldValue, UserPropertyChanged("PaymentDate12", oldValue, value))
        End Set
    End Property
    ''' <summary>
    ''' The getter starts from an empty string. If UserGetLabelDsc returns True, the getter exits
    ''' with whatever that call left in the result. Otherwise it asks GetTextString for the key,
    ''' passing a default caption.
    ''' </summary>
    Public ReadOnly Property PaymentDate12_Label As String
        Get
            PaymentDate12_Label = "" : If UserGetLabelDsc("PaymentDate12", PaymentDate12_Label) Then Exit Property
            PaymentDate12_Label = EnsembleViewModel.GetTextString("PaymentDate12", "Payment Date 12")
        End Get
    End Property
    ''' <summary>
    ''' Checked state is derived and never stored: it is True exactly when PaymentDate12 has a
    ''' value. This keeps it in step with any direct write to the date.
    ''' </summary>
    Public Property PaymentDate12_IsChecked As Boolean
        Get
            Return PaymentDate12.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            oldValue = PaymentDate12.HasValue
            ' Unchecking clears the date. Checking stamps today's date with the time part dropped
            ' and replaces any date already set. Both paths go through the PaymentDate12 setter,
            ' so its notifications and modification flags apply as well.
            If value = False Then
                PaymentDate12 = Nothing
            Else
                PaymentDate12 = Date.Now.Date
            End If

            ' Visible is raised because, under the data-only rule, an empty date is hidden in
            ' normal view, so toggling the check can change visibility.
            RaisePropertyChanged("PaymentDate12_IsChecked")
            RaisePropertyChanged("PaymentDate12_Visible")
            ' The prior checked state is passed as the old value. The third argument here is a
            ' literal True rather than a hook result as in the value setters.
            PropertyModified(Of Boolean)("PaymentDate12_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' cvNone hides the field and cvAll shows it. cvDataOnly shows it unless the view is in
    ''' vmNormal and the date is unset, and any other hook result hides it. For example, with
    ''' cvDataOnly and no date, the field is hidden in vmNormal but shown in every other view mode.
    ''' </summary>
    Public ReadOnly Property PaymentDate12_Visible As Boolean
        Get
            Dim CheckEnumVisibility = Me.UserCodeCheckVisibility("PaymentDate12")
            Select Case CheckEnumVisibility
                Case CheckVisibilityEnum.cvNone : Return False
                Case CheckVisibilityEnum.cvAll : Return True
                Case CheckVisibilityEnum.cvDataOnly
                    If ViewMode = ViewModeEnum.vmNormal Then
                        If Not PaymentDate12.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A tooltip from UserDefinedToolTip wins. In Visual Basic an empty or Nothing string both
    ''' compare equal to "", so either result falls back to the fixed prompt.
    ''' </summary>
    Public ReadOnly Property PaymentDate12_ToolTip As String
        Get
            PaymentDate12_ToolTip = Me.UserDefinedToolTip("PaymentDate12")
            If PaymentDate12_ToolTip = "" Then
                PaymentDate12_ToolTip = "Enter PaymentDate12"
            End If
        End Get
    End Property
    ''' <summary>
    ''' The getter starts from an empty string and exits with whatever UserGetFormattedValue left
    ''' there if that call returns True. Otherwise the standard "c" currency format of the current
    ''' culture applies, so 1234.5 under en-US becomes $1,234.50.
    ''' </summary>
    Public ReadOnly Property Payment2_Formatted As String
        Get
            Payment2_Formatted = ""
            If UserGetFormattedValue("Payment2", Payment2_Formatted) Then Exit Property
            Payment2_Formatted = Payment2.ToString("c")
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable amount. Zero is the value that the data-only visibility rule treats as empty.
    ''' </summary>
    <VSEditor("tblApplication", "Payment2")>
    Public Overloads Property Payment2 As Decimal
        Get
            ' Design time returns a sample amount of 1 instead of reading the model.
            If Bootstrapper.isDesignMode Then Return 1
            Return ItemModel?.Payment2
        End Get
        Set(value As Decimal)
            ' The previous amount is kept for the closing PropertyModified call, because the
            ' change call below may already have replaced the model value.
            Dim oldValue = ItemModel.Payment2
            ' Payment2_Formatted is notified together with the value because its text is computed
            ' from Payment2.
            If Me.ChangePropertyValue(Of Decimal)(ItemModel.Payment2, value, "Payment2") Then
                RaisePropertyChanged("Payment2")
                RaisePropertyChanged("Payment2_Formatted")
            End If
            ' These flags are set whether or not ChangePropertyValue reported a change.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True ' let's parent collection know that the item has been modified
            Modified = True ' flags current instance has been modified
            ' Worked case: assigning 50 over 20 passes old 20 and new 50 to UserPropertyChanged,
            ' and PropertyModified then receives 20 plus that call's result.
            PropertyModified(Of Decimal)("Payment2", oldValue, UserPropertyChanged("Payment2", oldValue, value))
        End Set
    End Property
    Public ReadOnly Property Payment2_Label As String
        Get
            ' If the label hook returns True, its text is kept even when it is empty.
            Payment2_Label = "" : If UserGetLabelDsc("Payment2", Payment2_Label) Then Exit Property
            Payment2_Label = EnsembleViewModel.GetTextString("Payment2", "Payment 2")
        End Get
    End Property
    ''' <summary>
    ''' With cvDataOnly in vmNormal, only an amount of exactly 0 hides the field. A negative amount
    ''' such as -5 is non-zero and stays visible, and in other view modes even 0 is shown.
    ''' </summary>
    Public ReadOnly Property Payment2_Visible As Boolean
        Get
            Dim CheckEnumVisibility = Me.UserCodeCheckVisibility("Payment2")
            Select Case CheckEnumVisibility
                Case CheckVisibilityEnum.cvNone : Return False
                Case CheckVisibilityEnum.cvAll : Return True
                Case CheckVisibilityEnum.cvDataOnly
                    If ViewMode = ViewModeEnum.vmNormal Then
                        If Payment2 = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Payment2_ToolTip As String
        Get
            ' A custom tooltip is used as is. The "Enter Payment2" prompt appears only when the
            ' hook yields nothing.
            Payment2_ToolTip = Me.UserDefinedToolTip("Payment2")
            If Payment2_ToolTip = "" Then
                Payment2_ToolTip = "Enter Payment2"
            End If
        End Get
    End Property
    ''' <summary>
    ''' A negative amount takes the culture's negative currency pattern, for example ($5.00) or
    ''' -$5.00 depending on the culture.
    ''' </summary>
    Public ReadOnly Property Payment3_Formatted As String
        Get
            Payment3_Formatted = ""
            If UserGetFormattedValue("Payment3", Payment3_Formatted) Then Exit Property
            Payment3_Formatted = Payment3.ToString("c")
        End Get
    End Property
    <VSEditor("tblApplication", "Payment3")>
    Public Overloads Property Payment3 As Decimal
        Get
            ' The design-time branch skips ItemModel entirely, so bindings work even without an
            ' item model.
            If Bootstrapper.isDesignMode Then Return 1
            Return ItemModel?.Payment3
        End Get
        Set(value As Decimal)
            Dim oldValue = ItemModel.Payment3
            ' A False return from ChangePropertyValue suppresses both notifications, but the
            ' modification steps below still run.
            If Me.ChangePropertyValue(Of Decimal)(ItemModel.Payment3, value, "Payment3") Then
                RaisePropertyChanged("Payment3")
                RaisePropertyChanged("Payment3_Formatted")
            End If
            ItemModel.MarkAsModified()
            ' The order of the flags does not matter to the shown code, but the PropertyModified
            ' call comes last so it sees every flag already set.
            If Attached Then ParentCollection.Modified = True ' let's parent collection know that the item has been modified
            Modified = True ' flags current instance has been modified
            PropertyModified(Of Decimal)("Payment3", oldValue, UserPropertyChanged("Payment3", oldValue, value))
        End Set
    End Property
    Public ReadOnly Property Payment3_Label As String
        Get
            Payment3_Label = "" : If UserGetLabelDsc("Payment3", Payment3_Label) Then Exit Property
            Payment3_Label = EnsembleViewModel.GetTextString("Payment3", "Payment 3")
        End Get
    End Property
    Public ReadOnly Property Payment3_Visible As Boolean
        Get
            ' The hook is queried on every read, so visibility follows any state the hook consults
            ' without caching.
            Dim CheckEnumVisibility = Me.UserCodeCheckVisibility("Payment3")
            Select Case CheckEnumVisibility
                Case CheckVisibilityEnum.cvNone : Return False
                Case CheckVisibilityEnum.cvAll : Return True
                Case CheckVisibilityEnum.cvDataOnly
                    If ViewMode = ViewModeEnum.vmNormal Then
                        ' Reads the Payment3 property rather than the model, so at design time the
                        ' sample 1 counts as non-zero.
                        If Payment3 = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Payment3_ToolTip As String
        Get
            Payment3_ToolTip = Me.UserDefinedToolTip("Payment3")
            If Payment3_ToolTip = "" Then
                Payment3_ToolTip = "Enter Payment3"
            End If
        End Get
    End Property
    Public ReadOnly Property Payment4_Formatted As String
        Get
            Payment4_Formatted = ""
            ' An override from UserGetFormattedValue bypasses the currency format completely.
            If UserGetFormattedValue("Payment4", Payment4_Formatted) Then Exit Property
            Payment4_Formatted = Payment4.ToString("c")
        End Get
    End Property
    <VSEditor("tblApplication", "Payment4")>
    Public Overloads Property Payment4 As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return ItemModel?.Payment4
        End Get
        Set(value As Decimal)
            ' Reading ItemModel.Payment4 here requires a non-null item model, just as in the other
            ' value setters.
            Dim oldValue = ItemModel.Payment4
            If Me.ChangePropertyValue(Of Decimal)(ItemModel.Payment4, value, "Payment4") Then
                RaisePropertyChanged("Payment4")
                RaisePropertyChanged("Payment4_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True ' let's parent collection know that the item has been modified
            Modified = True ' flags current instance has been modified
            ' Third argument is the return value of UserPropertyChanged, which is called with the
            ' captured old amount and the incoming one.
            PropertyModified(Of Decimal)("Payment4", oldValue, UserPropertyChanged("Payment4", oldValue, value))
        End Set
    End Property
    Public ReadOnly Property Payment4_Label As String
        Get
            Payment4_Label = "" : If UserGetLabelDsc("Payment4", Payment4_Label) Then Exit Property
            ' "Payment 4" is only the default passed to GetTextString; the text shown comes from
            ' that call.
            Payment4_Label = EnsembleViewModel.GetTextString("Payment4", "Payment 4")
        End Get
    End Property
    Public ReadOnly Property Payment4_Visible As Boolean
        Get
            Dim CheckEnumVisibility = Me.UserCodeCheckVisibility("Payment4")
            Select Case CheckEnumVisibility
                Case CheckVisibilityEnum.cvNone : Return False
                Case CheckVisibilityEnum.cvAll : Return True
                Case CheckVisibilityEnum.cvDataOnly
                    If ViewMode = ViewModeEnum.vmNormal Then
                        ' Example: an amount of 0.00 in vmNormal under cvDataOnly hides the field,
                        ' while 0.01 shows it.
                        If Payment4 = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Payment4_ToolTip As String
        Get
            Payment4_ToolTip = Me.UserDefinedToolTip("Payment4")
            If Payment4_ToolTip = "" Then
                Payment4_ToolTip = "Enter Payment4"
            End If
        End Get
    End Property
    Public ReadOnly Property Payment5_Formatted As String
        Get
            Payment5_Formatted = ""
            If UserGetFormattedValue("Payment5", Payment5_Formatted) Then Exit Property
            ' Formatting uses the Payment5 property, so design time shows the sample 1 in currency
            ' form.
            Payment5_Formatted = Payment5.ToString("c")
        End Get
    End Property
    <VSEditor("tblApplication", "Payment5")>
    Public Overloads Property Payment5 As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return ItemModel?.Payment5
        End Get
        Set(value As Decimal)
            ' Old and new amounts must both be known before the change call runs, which is why
            ' this read comes first.
            Dim oldValue = ItemModel.Payment5
            If Me.ChangePropertyValue(Of Decimal)(ItemModel.Payment5, value, "Payment5") Then
                RaisePropertyChanged("Payment5")
                RaisePropertyChanged("Payment5_Formatted")
            End If
            ItemModel.MarkAsModified()
            ' Parent notification depends on Attached; a detached item never touches
            ' ParentCollection.
            If Attached Then ParentCollection.Modified = True ' let's parent collection know that the item has been modified
            Modified = True ' flags current instance has been modified
            PropertyModified(Of Decimal)("Payment5", oldValue, UserPropertyChanged("Payment5", oldValue, value))
        End Set
    End Property
    Public ReadOnly Property Payment5_Label As String
        Get
            Payment5_Label = "" : If UserGetLabelDsc("Payment5", Payment5_Label) Then Exit Property
            Payment5_Label = EnsembleViewModel.GetTextString("Payment5", "Payment 5")
        End Get
    End Property
    Public ReadOnly Property Payment5_Visible As Boolean
        Get
            ' Only the hook result and, for cvDataOnly, the view mode and amount decide
            ' visibility.
            Dim CheckEnumVisibility = Me.UserCodeCheckVisibility("Payment5")
            Select Case CheckEnumVisibility
                Case CheckVisibilityEnum.cvNone : Return False
                Case CheckVisibilityEnum.cvAll : Return True
                Case CheckVisibilityEnum.cvDataOnly
                    If ViewMode = ViewModeEnum.vmNormal Then
                        If Payment5 = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Payment5_ToolTip As String
        Get
            ' When no custom tooltip exists, the fallback text embeds the raw property name.
            Payment5_ToolTip = Me.UserDefinedToolTip("Payment5")
            If Payment5_ToolTip = "" Then
                Payment5_ToolTip = "Enter Payment5"
            End If
        End Get
    End Property
    Public ReadOnly Property Payment6_Formatted As String
        Get
            Payment6_Formatted = ""
            If UserGetFormattedValue("Payment6", Payment6_Formatted) Then Exit Property
            ' Uses the current culture at call time, so changing culture changes the symbol and
            ' separators.
            Payment6_Formatted = Payment6.ToString("c")
        End Get
    End Property
    <VSEditor("tblApplication", "Payment6")>
    Public Overloads Property Payment6 As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return ItemModel?.Payment6
        End Get
        Set(value As Decimal)
            Dim oldValue = ItemModel.Payment6
            ' Raising Payment6_Formatted here matters because nothing else in the shown code
            ' notifies it.
            If Me.ChangePropertyValue(Of Decimal)(ItemModel.Payment6, value, "Payment6") Then
                RaisePropertyChanged("Payment6")
                RaisePropertyChanged("Payment6_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True ' let's parent collection know that the item has been modified
            Modified = True ' flags current instance has been modified
            ' Runs after the modification flags, so a handler reached through PropertyModified
            ' sees the item already marked as modified.
            PropertyModified(Of Decimal)("Payment6", oldValue, UserPropertyChanged("Payment6", oldValue, value))
        End Set
    End Property
    Public ReadOnly Property Payment6_Label As String
        Get
            Payment6_Label = "" : If UserGetLabelDsc("Payment6", Payment6_Label) Then Exit Property
            Payment6_Label = EnsembleViewModel.GetTextString("Payment6", "Payment 6")
        End Get
    End Property
    Public ReadOnly Property Payment6_Visible As Boolean
        Get
            Dim CheckEnumVisibility = Me.UserCodeCheckVisibility("Payment6")
            Select Case CheckEnumVisibility
                Case CheckVisibilityEnum.cvNone : Return False
                Case CheckVisibilityEnum.cvAll : Return True
                Case CheckVisibilityEnum.cvDataOnly
                    If ViewMode = ViewModeEnum.vmNormal Then
                        ' Zero hides the field only in vmNormal. Outside it, cvDataOnly always
                        ' shows the field.
                        If Payment6 = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Payment6_ToolTip As String
        Get
            Payment6_ToolTip = Me.UserDefinedToolTip("Payment6")
            If Payment6_ToolTip = "" Then
                Payment6_ToolTip = "Enter Payment6"
            End If
        End Get
    End Property
    Public ReadOnly Property Payment7_Formatted As String
        Get
            Payment7_Formatted = ""
            ' A True return ends the getter with the hook's text, even if that text is empty.
            If UserGetFormattedValue("Payment7", Payment7_Formatted) Then Exit Property
            Payment7_Formatted = Payment7.ToString("c")
        End Get
    End Property
    <VSEditor("tblApplication", "Payment7")>
    Public Overloads Property Payment7 As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return ItemModel?.Payment7
        End Get
        Set(value As Decimal)
            Dim oldValue = ItemModel.Payment7
            ' Notifications depend on ChangePropertyValue reporting a change, so equal assignments
            ' raise nothing.
            If Me.ChangePropertyValue(Of Decimal)(ItemModel.Payment7, value, "Payment7") Then
                RaisePropertyChanged("Payment7")
                RaisePropertyChanged("Payment7_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True ' let's parent collection know that the item has been modified
            Modified = True ' flags current instance has been modified
            ' Old and new values reach UserPropertyChanged before PropertyModified sees its
            ' result.
            PropertyModified(Of Decimal)("Payment7", oldValue, UserPropertyChanged("Payment7", oldValue, value))
        End Set
    End Property
    Public ReadOnly Property Payment7_Label As String
        Get
            Payment7_Label = "" : If UserGetLabelDsc("Payment7", Payment7_Label) Then Exit Property
            Payment7_Label = EnsembleViewModel.GetTextString("Payment7", "Payment 7")
        End Get
    End Property
    Public ReadOnly Property Payment7_Visible As Boolean
        Get
            Dim CheckEnumVisibility = Me.UserCodeCheckVisibility("Payment7")
            Select Case CheckEnumVisibility
                Case CheckVisibilityEnum.cvNone : Return False
                Case CheckVisibilityEnum.cvAll : Return True
                Case CheckVisibilityEnum.cvDataOnly
                    If ViewMode = ViewModeEnum.vmNormal Then
                        ' Strict equality with 0 means only a true zero is treated as empty.
                        If Payment7 = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Payment7_ToolTip As String
        Get
            Payment7_ToolTip = Me.UserDefinedToolTip("Payment7")
            If Payment7_ToolTip = "" Then
                Payment7_ToolTip = "Enter Payment7"
            End If
        End Get
    End Property
    Public ReadOnly Property Payment8_Formatted As String
        Get
            Payment8_Formatted = ""
            If UserGetFormattedValue("Payment8", Payment8_Formatted) Then Exit Property
            ' For example, 0 formats as $0.00 under en-US, so the formatted text is never empty
            ' without an override.
            Payment8_Formatted = Payment8.ToString("c")
        End Get
    End Property
    <VSEditor("tblApplication", "Payment8")>
    Public Overloads Property Payment8 As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return ItemModel?.Payment8
        End Get
        Set(value As Decimal)
            Dim oldValue = ItemModel.Payment8
            ' The model field is handed to ChangePropertyValue directly, so the write goes to the
            ' item model rather than to a local copy.
            If Me.ChangePropertyValue(Of Decimal)(ItemModel.Payment8, value, "Payment8") Then
                RaisePropertyChanged("Payment8")
                RaisePropertyChanged("Payment8_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True ' let's parent collection know that the item has been modified
            Modified = True ' flags current instance has been modified
            ' Setting the same value again still calls UserPropertyChanged with identical old and
            ' new amounts.
            PropertyModified(Of Decimal)("Payment8", oldValue, UserPropertyChanged("Payment8", oldValue, value))
        End Set
    End Property
    Public ReadOnly Property Payment8_Label As String
        Get
            Payment8_Label = "" : If UserGetLabelDsc("Payment8", Payment8_Label) Then Exit Property
            Payment8_Label = EnsembleViewModel.GetTextString("Payment8", "Payment 8")
        End Get
    End Property
    Public ReadOnly Property Payment8_Visible As Boolean
        Get
            Dim CheckEnumVisibility = Me.UserCodeCheckVisibility("Payment8")
            Select Case CheckEnumVisibility
                Case CheckVisibilityEnum.cvNone : Return False
                Case CheckVisibilityEnum.cvAll : Return True
                Case CheckVisibilityEnum.cvDataOnly
                    If ViewMode = ViewModeEnum.vmNormal Then
                        ' A design-time amount of 1 makes this test pass, so the field shows in
                        ' designers under the data-only rule.
                        If Payment8 = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Payment8_ToolTip As String
        Get
            Payment8_ToolTip = Me.UserDefinedToolTip("Payment8")
            If Payment8_ToolTip = "" Then
                Payment8_ToolTip = "Enter Payment8"
            End If
        End Get
    End Property
    Public ReadOnly Property Payment9_Formatted As String
        Get
            Payment9_Formatted = ""
            If UserGetFormattedValue("Payment9", Payment9_Formatted) Then Exit Property
            ' Falls back to currency formatting only when UserGetFormattedValue returns False.
            Payment9_Formatted = Payment9.ToString("c")
        End Get
    End Property
    <VSEditor("tblApplication", "Payment9")>
    Public Overloads Property Payment9 As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return ItemModel?.Payment9
        End Get
        Set(value As Decimal)
            Dim oldValue = ItemModel.Payment9
            ' The value and formatted notifications are raised together, and only when a change
            ' was reported.
            If Me.ChangePropertyValue(Of Decimal)(ItemModel.Payment9, value, "Payment9") Then
                RaisePropertyChanged("Payment9")
                RaisePropertyChanged("Payment9_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True ' let's parent collection know that the item has been modified
            Modified = True ' flags current instance has been modified
            PropertyModified(Of Decimal)("Payment9", oldValue, UserPropertyChanged("Payment9", oldValue, value))
        End Set
    End Property
    Public ReadOnly Property Payment9_Label As String
        Get
            Payment9_Label = "" : If UserGetLabelDsc("Payment9", Payment9_Label) Then Exit Property
            Payment9_Label = EnsembleViewModel.GetTextString("Payment9", "Payment 9")
        End Get
    End Property
    Public ReadOnly Property Payment9_Visible As Boolean
        Get
            Dim CheckEnumVisibility = Me.UserCodeCheckVisibility("Payment9")
            Select Case CheckEnumVisibility
                Case CheckVisibilityEnum.cvNone : Return False
                Case CheckVisibilityEnum.cvAll : Return True
                Case CheckVisibilityEnum.cvDataOnly
                    If ViewMode = ViewModeEnum.vmNormal Then
                        ' cvDataOnly in any mode other than vmNormal returns True without checking
                        ' the amount.
                        If Payment9 = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Payment9_ToolTip As String
        Get
            Payment9_ToolTip = Me.UserDefinedToolTip("Payment9")
            If Payment9_ToolTip = "" Then
                Payment9_ToolTip = "Enter Payment9"
            End If
        End Get
    End Property
    Public ReadOnly Property Payment10_Formatted As String
        Get
            Payment10_Formatted = ""
            If UserGetFormattedValue("Payment10", Payment10_Formatted) Then Exit Property
            ' Example: 1000 under en-US gives $1,000.00, while an override from the hook is
            ' returned unchanged.
            Payment10_Formatted = Payment10.ToString("c")
        End Get
    End Property
    <VSEditor("tblApplication", "Payment10")>
    Public Overloads Property Payment10 As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return ItemModel?.Payment10
        End Get
        Set(value As Decimal)
            Dim oldValue = ItemModel.Payment10
            ' ItemModel must be set; only the getter guards against a missing model.
            If Me.ChangePropertyValue(Of Decimal)(ItemModel.Payment10, value, "Payment10") Then
                RaisePropertyChanged("Payment10")
                RaisePropertyChanged("Payment10_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True ' let's parent collection know that the item has been modified
            Modified = True ' flags current instance has been modified
            ' PropertyModified always runs, even when ChangePropertyValue reported no change.
            PropertyModified(Of Decimal)("Payment10", oldValue, UserPropertyChanged("Payment10", oldValue, value))
        End Set
    End Property
    Public ReadOnly Property Payment10_Label As String
        Get
            Payment10_Label = "" : If UserGetLabelDsc("Payment10", Payment10_Label) Then Exit Property
            Payment10_Label = EnsembleViewModel.GetTextString("Payment10", "Payment 10")
        End Get
    End Property
    Public ReadOnly Property Payment10_Visible As Boolean
        Get
            Dim CheckEnumVisibility = Me.UserCodeCheckVisibility("Payment10")
            Select Case CheckEnumVisibility
                Case CheckVisibilityEnum.cvNone : Return False
                Case CheckVisibilityEnum.cvAll : Return True
                Case CheckVisibilityEnum.cvDataOnly
                    If ViewMode = ViewModeEnum.vmNormal Then
                        ' Hides a zero amount in normal view only when the hook asked for
                        ' data-only visibility.
                        If Payment10 = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Payment10_ToolTip As String
        Get
            Payment10_ToolTip = Me.UserDefinedToolTip("Payment10")
            If Payment10_ToolTip = "" Then
                Payment10_ToolTip = "Enter Payment10"
            End If
        End Get
    End Property
    Public ReadOnly Property Payment11_Formatted As String
        Get
            Payment11_Formatted = ""
            If UserGetFormattedValue("Payment11", Payment11_Formatted) Then Exit Property
            ' The standard currency format rounds to the culture's default number of currency
            ' decimals, so 12.345 under en-US displays as $12.35.
            Payment11_Formatted = Payment11.ToString("c")
        End Get
    End Property
    <VSEditor("tblApplication", "Payment11")>
    Public Overloads Property Payment11 As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return ItemModel?.Payment11
        End Get
        Set(value As Decimal)
            Dim oldValue = ItemModel.Payment11
            ' The old amount stored just above is what the final PropertyModified call reports.
            If Me.ChangePropertyValue(Of Decimal)(ItemModel.Payment11, value, "Payment11") Then
                RaisePropertyChanged("Payment11")
                RaisePropertyChanged("Payment11_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True ' let's parent collection know that the item has been modified
            Modified = True ' flags current instance has been modified
            ' The hook result passed here lets UserPropertyChanged shape what PropertyModified
            ' receives for this field.
            PropertyModified(Of Decimal)("Payment11", oldValue, UserPropertyChanged("Payment11", oldValue, value))
        End Set
    End Property
    Public ReadOnly Property Payment11_Label As String
        Get
            Payment11_Label = "" : If UserGetLabelDsc("Payment11", Payment11_Label) Then Exit Property
            Payment11_Label = EnsembleViewModel.GetTextString("Payment11", "Payment 11")
        End Get
    End Property
    Public ReadOnly Property Payment11_Visible As Boolean
        Get
            Dim CheckEnumVisibility = Me.UserCodeCheckVisibility("Payment11")
            Select Case CheckEnumVisibility
                Case CheckVisibilityEnum.cvNone : Return False
                Case CheckVisibilityEnum.cvAll : Return True
                Case CheckVisibilityEnum.cvDataOnly
                    If ViewMode = ViewModeEnum.vmNormal Then
                        ' Zero is treated as missing data here, mirroring how the date field
                        ' treats Nothing.
                        If Payment11 = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Payment11_ToolTip As String
        Get
            Payment11_ToolTip = Me.UserDefinedToolTip("Payment11")
            If Payment11_ToolTip = "" Then
                Payment11_ToolTip = "Enter Payment11"
            End If
        End Get
    End Property
    Public ReadOnly Property Payment12_Formatted As String
        Get
            Payment12_Formatted = ""
            If UserGetFormattedValue("Payment12", Payment12_Formatted) Then Exit Property
            ' Same pattern as the other formatted properties: the hook's text if it returns True,
            ' otherwise the current culture's currency format of Payment12.
            Payment12_Formatted = Payment12.ToString("c")
        End Get
    End Property
#End Region

End Class
