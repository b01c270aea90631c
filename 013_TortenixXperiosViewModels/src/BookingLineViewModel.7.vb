' Exposes one booking line's part level, payment amounts and a payment date as bindable properties
' over the wrapped ItemModel. Each field has companions: a Label and ToolTip that try user hooks
' before XperiosLanguage strings, a Visible flag where UserCodeCheckVisibility overrides a
' hide-when-empty rule in View mode, and, for money and dates, a Formatted string. Every setter
' captures the old value, applies the new one through ChangePropertyValue, raises notifications,
' then flags the model, the attached parent collection and this view model as modified before
' reporting through PropertyModified.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports System.ComponentModel
Imports System.Threading


Partial Public Class BookingLineViewModel

    ''' <summary>
    ''' The attribute ties this property to the PartLevel column of tblBookingLine with a
    ''' 50-character limit; the setter below does not check that length itself, so any enforcement
    ''' comes from whatever reads the attribute.
    ''' </summary>
    <VSEditor("tblBookingLine", "PartLevel", MaxLength:=50)>
    Public Property PartLevel() As String
        Get
            ' Design mode returns fixed placeholder text, so a designer surface shows a sample
            ' value without needing a loaded ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return "(PartLevel Value)"
            End If
            ' With no ItemModel the getter returns Nothing rather than throwing; the Visible check
            ' below still hides the field in View mode, because VB's = treats Nothing as equal to
            ' "".
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.PartLevel
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is dropped outright, so this string field cannot be cleared to
            ' Nothing through the view model; assigning "" still goes through the normal path.
            If value Is Nothing Then Return
            ' Without an ItemModel there is nowhere to store the value, so the setter exits before
            ' any flag is raised or PropertyModified is called.
            If Me.ItemModel Is Nothing Then Return
            ' The prior value is read before ChangePropertyValue runs, because PropertyModified at
            ' the end needs the value as it was before the assignment.
            Dim oldValue = Me.ItemModel.PartLevel
            ' ChangePropertyValue receives the model's current value, the new value and the
            ' property name, and its Boolean result decides only whether change notifications are
            ' raised below.
            Dim changed = ChangePropertyValue(Me.ItemModel.PartLevel, value, "PartLevel")
            If changed Then Me.RaisePropertyChanged("PartLevel")
            ' From here on, the steps run whether or not the value actually changed, so assigning
            ' the same text still marks the model, the collection and this view model as modified.
            ' Option Strict On requires the explicit CType to reach MarkAsModified on BaseModel.
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            ' The parent collection is touched only when this line is Attached; a detached line
            ' marks just itself and its model.
            If Attached Then
                ParentCollection.Modified = True
            End If
            ' Me.Modified is set after the model and collection flags, so handlers watching this
            ' flag see the outer state already updated.
            Me.Modified = True
            ' Called last with the old value captured above, once the new value is already stored
            ' and every modified flag is set.
            PropertyModified("PartLevel", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Text for the field's caption: a user-supplied description wins, otherwise a language string.
    ''' </summary>
    Public ReadOnly Property PartLevel_Label() As String
        Get
            Dim value As String = ""
            ' UserGetLabelDsc fills value and returns True when a user label exists; on False,
            ' value is replaced entirely, so a partial result from the hook is not kept.
            If Not UserGetLabelDsc("PartLevel", value) Then
                ' The language key is the bare property name, and "Part Level" is the fallback
                ' text when no translation is found under that key.
                value = XperiosLanguage.GetLanguageString("PartLevel", "Part Level")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in layers: an explicit Hide or Show from user code is final, and only
    ''' Notspecified falls through to the empty-value rule.
    ''' </summary>
    Public ReadOnly Property PartLevel_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("PartLevel")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            ' With no user decision, the field is hidden only in View mode when it is empty; any
            ' other view mode shows it even when blank, so the value can still be entered.
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        ' Reads through the PartLevel getter, so in design mode the placeholder
                        ' text keeps the field visible; Nothing and "" both count as empty here.
                        If Me.PartLevel = "" Then
                            Return False
                        End If
                End Select
                Return True
            ' Any enum value other than the three handled above hides the field, so a new
            ' visibility option defaults to hidden until it is added here.
            Case Else
                Return False
        End Select
    End Get
    End Property

    ''' <summary>
    ''' The tooltip comes from the user hook when it returns non-empty text, otherwise from the
    ''' language table.
    ''' </summary>
    Public ReadOnly Property PartLevel_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("PartLevel")
            ' An empty or Nothing tooltip from the hook both trigger the fallback, since VB string
            ' equality treats them alike.
            If value = "" Then
                ' Tooltip keys are the property name plus "_ToolTip", separate from the label key,
                ' so each can be translated on its own.
                value = XperiosLanguage.GetLanguageString("PartLevel_ToolTip", "Enter Part Level")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Display string for the amount; a user formatter may supply the text, otherwise standard
    ''' currency formatting is used.
    ''' </summary>
    Public ReadOnly Property Payment10_Formatted() As String
        Get
            Dim value As String = ""
            ' When UserGetFormattedValue returns True, its text is used unchanged, and no currency
            ' formatting is applied on top.
            If Not UserGetFormattedValue("Payment10", value) Then
                ' "{0:c}" formats with the current thread culture's currency settings; for example
                ' 1234.5 under en-US becomes "$1,234.50", and under another culture the symbol,
                ' separators and decimal places change.
                value = String.Format("{0:c}", Me.Payment10)
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Links Payment10 to its tblBookingLine column; unlike PartLevel, no MaxLength is given, since
    ''' the value is a Decimal.
    ''' </summary>
    <VSEditor("tblBookingLine", "Payment10")>
    Public Property Payment10() As Decimal
        Get
            ' Design mode returns 1 instead of 0, so the Visible rule below does not hide the
            ' placeholder in View mode.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            ' For a Decimal property, Return Nothing yields 0D, so a missing ItemModel reads as
            ' zero and is treated as empty by the Visible check.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Payment10
        End Get
        Set(ByVal value As Decimal)
            ' There is no Nothing check on the value here, as a Decimal cannot be Nothing; only a
            ' missing ItemModel stops the assignment.
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Payment10
            Dim changed = ChangePropertyValue(Me.ItemModel.Payment10, value, "Payment10")
            ' Notifications go out only when ChangePropertyValue reports a real change, avoiding
            ' redundant UI refreshes for an identical amount.
            If changed Then Me.RaisePropertyChanged("Payment10")
            ' Payment10_Formatted has no setter and no storage of its own, so bindings to it
            ' refresh only because this second notification names it explicitly.
            If changed Then Me.RaisePropertyChanged("Payment10_Formatted")
            ' As with PartLevel, the modified flags that follow are set even when the new amount
            ' equals the old one.
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' PropertyModified receives the Decimal old value, for example 0D on a line that had
            ' no amount before this edit.
            PropertyModified("Payment10", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Caption for Payment10; a user label description takes precedence over the language string.
    ''' </summary>
    Public ReadOnly Property Payment10_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Payment10", value) Then
                ' The fallback caption "Payment 1 0" is used only when neither the user hook nor
                ' the language table under key "Payment10" supplies text.
                value = XperiosLanguage.GetLanguageString("Payment10", "Payment 1 0")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Same layered rule as PartLevel, with zero standing in for empty.
    ''' </summary>
    Public ReadOnly Property Payment10_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Payment10")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        ' Compares against 0D, so an amount of 0.00 is hidden in View mode while
                        ' any non-zero value, including a negative one, stays visible.
                        If Me.Payment10 = 0D Then
                            Return False
                        End If
                End Select
                Return True
            ' Unrecognised visibility results hide the amount, matching every other field in this
            ' class.
            Case Else
                Return False
        End Select
    End Get
    End Property

    ''' <summary>
    ''' Tooltip for Payment10, user text first.
    ''' </summary>
    Public ReadOnly Property Payment10_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Payment10")
            If value = "" Then
                ' Falls back to the language entry under "Payment10_ToolTip", with the English
                ' default shown if no translation exists.
                value = XperiosLanguage.GetLanguageString("Payment10_ToolTip", "Enter Payment 1 0")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Same two-stage formatting as Payment10_Formatted, applied to Payment11.
    ''' </summary>
    Public ReadOnly Property Payment11_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Payment11", value) Then
                value = String.Format("{0:c}", Me.Payment11)
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblBookingLine", "Payment11")>
    Public Property Payment11() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            ' A missing ItemModel reads as 0D, which in View mode hides the field unless user code
            ' says Show.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Payment11
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Payment11
            ' The property name passed here must match the one raised below and given to
            ' PropertyModified, or listeners keyed on the name will miss the change.
            Dim changed = ChangePropertyValue(Me.ItemModel.Payment11, value, "Payment11")
            If changed Then Me.RaisePropertyChanged("Payment11")
            ' Refreshes the formatted text alongside the raw amount when the value really changed.
            If changed Then Me.RaisePropertyChanged("Payment11_Formatted")
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ' Only reached for an attached line, so a collection holding this line learns that
                ' it now has unsaved edits.
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Payment11", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment11_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Payment11", value) Then
                ' Falls back to the language key "Payment11" and the default caption "Payment 1
                ' 1".
                value = XperiosLanguage.GetLanguageString("Payment11", "Payment 1 1")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment11_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Payment11")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        ' A zero Payment11 is hidden only in View mode; in other modes the empty
                        ' amount stays visible and editable.
                        If Me.Payment11 = 0D Then
                            Return False
                        End If
                End Select
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Payment11_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Payment11")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("Payment11_ToolTip", "Enter Payment 1 1")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Formatting for Payment12 follows the same user-hook-then-currency order.
    ''' </summary>
    Public ReadOnly Property Payment12_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Payment12", value) Then
                value = String.Format("{0:c}", Me.Payment12)
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblBookingLine", "Payment12")>
    Public Property Payment12() As Decimal
        Get
            ' The design-time value of 1 keeps the field visible in design previews, because the
            ' Visible rule hides zero in View mode.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Payment12
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Payment12
            ' Whatever ChangePropertyValue stores is what the getter returns, since the getter
            ' reads straight from ItemModel.Payment12.
            Dim changed = ChangePropertyValue(Me.ItemModel.Payment12, value, "Payment12")
            If changed Then Me.RaisePropertyChanged("Payment12")
            ' Without this notification a bound Payment12_Formatted display would keep showing the
            ' old amount.
            If changed Then Me.RaisePropertyChanged("Payment12_Formatted")
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' Reports the edit last, after the model and view-model flags, using the value read
            ' before the change.
            PropertyModified("Payment12", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment12_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Payment12", value) Then
                value = XperiosLanguage.GetLanguageString("Payment12", "Payment 1 2")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment12_Visible() As Boolean
    Get
        ' User code can force the field on or off before the zero-in-View-mode rule is considered.
        Select Case UserCodeCheckVisibility("Payment12")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        If Me.Payment12 = 0D Then
                            Return False
                        End If
                End Select
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Payment12_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Payment12")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("Payment12_ToolTip", "Enter Payment 1 2")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for Payment2; the currency format depends on the current culture at the
    ''' moment it is read.
    ''' </summary>
    Public ReadOnly Property Payment2_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Payment2", value) Then
                value = String.Format("{0:c}", Me.Payment2)
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblBookingLine", "Payment2")>
    Public Property Payment2() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Payment2
        End Get
        Set(ByVal value As Decimal)
            ' A missing ItemModel makes the whole assignment a no-op, with no notifications and no
            ' modified flags.
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Payment2
            Dim changed = ChangePropertyValue(Me.ItemModel.Payment2, value, "Payment2")
            If changed Then Me.RaisePropertyChanged("Payment2")
            ' Raised only when a real change is reported, right after the Payment2 notification.
            If changed Then Me.RaisePropertyChanged("Payment2_Formatted")
            ' Model-level modified state is set regardless of whether the amount changed.
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Payment2", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment2_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Payment2", value) Then
                value = XperiosLanguage.GetLanguageString("Payment2", "Payment 2")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment2_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Payment2")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        ' A zero Payment2 in View mode hides the field; in design mode the
                        ' placeholder 1 keeps it visible.
                        If Me.Payment2 = 0D Then
                            Return False
                        End If
                End Select
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Payment2_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Payment2")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("Payment2_ToolTip", "Enter Payment 2")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment3_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Payment3", value) Then
                ' When no user formatter responds, the amount is shown as currency under the
                ' current culture.
                value = String.Format("{0:c}", Me.Payment3)
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblBookingLine", "Payment3")>
    Public Property Payment3() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Payment3
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Payment3
            ' The Boolean result decides only whether notifications are raised; the modified flags
            ' below do not depend on it.
            Dim changed = ChangePropertyValue(Me.ItemModel.Payment3, value, "Payment3")
            If changed Then Me.RaisePropertyChanged("Payment3")
            If changed Then Me.RaisePropertyChanged("Payment3_Formatted")
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            ' Detached lines skip the parent collection, which may not exist at that point.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Payment3", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment3_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Payment3", value) Then
                value = XperiosLanguage.GetLanguageString("Payment3", "Payment 3")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment3_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Payment3")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        ' Hidden only when the amount is exactly zero and the view is read-only.
                        If Me.Payment3 = 0D Then
                            Return False
                        End If
                End Select
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Payment3_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Payment3")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("Payment3_ToolTip", "Enter Payment 3")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment4_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Payment4", value) Then
                ' Standard currency formatting is the fallback when UserGetFormattedValue returns
                ' False.
                value = String.Format("{0:c}", Me.Payment4)
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblBookingLine", "Payment4")>
    Public Property Payment4() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Payment4
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Payment4
            ' The old value was captured on the line above, because this call replaces what the
            ' model holds.
            Dim changed = ChangePropertyValue(Me.ItemModel.Payment4, value, "Payment4")
            If changed Then Me.RaisePropertyChanged("Payment4")
            If changed Then Me.RaisePropertyChanged("Payment4_Formatted")
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' Listeners receive the name "Payment4" together with the previous amount.
            PropertyModified("Payment4", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment4_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Payment4", value) Then
                value = XperiosLanguage.GetLanguageString("Payment4", "Payment 4")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment4_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Payment4")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        ' The zero test reads through the Payment4 getter, so a line with no
                        ' ItemModel is also hidden in View mode.
                        If Me.Payment4 = 0D Then
                            Return False
                        End If
                End Select
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Payment4_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Payment4")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("Payment4_ToolTip", "Enter Payment 4")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment5_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Payment5", value) Then
                ' Same culture-dependent currency formatting as the other amounts.
                value = String.Format("{0:c}", Me.Payment5)
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblBookingLine", "Payment5")>
    Public Property Payment5() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Payment5
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Payment5
            Dim changed = ChangePropertyValue(Me.ItemModel.Payment5, value, "Payment5")
            If changed Then Me.RaisePropertyChanged("Payment5")
            If changed Then Me.RaisePropertyChanged("Payment5_Formatted")
            ' Marks the underlying model as modified even when the same amount was assigned again.
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Payment5", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment5_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Payment5", value) Then
                value = XperiosLanguage.GetLanguageString("Payment5", "Payment 5")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment5_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Payment5")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        ' Zero amounts disappear in View mode unless user code returns Show.
                        If Me.Payment5 = 0D Then
                            Return False
                        End If
                End Select
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Payment5_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Payment5")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("Payment5_ToolTip", "Enter Payment 5")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment6_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Payment6", value) Then
                ' The formatted text depends on the current culture, so the same amount can
                ' display differently between sessions.
                value = String.Format("{0:c}", Me.Payment6)
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblBookingLine", "Payment6")>
    Public Property Payment6() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Payment6
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Payment6
            Dim changed = ChangePropertyValue(Me.ItemModel.Payment6, value, "Payment6")
            If changed Then Me.RaisePropertyChanged("Payment6")
            ' Keeps the formatted companion in step with the raw Payment6 amount.
            If changed Then Me.RaisePropertyChanged("Payment6_Formatted")
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Payment6", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment6_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Payment6", value) Then
                value = XperiosLanguage.GetLanguageString("Payment6", "Payment 6")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment6_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Payment6")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        ' As with the other amounts, hidden only when the view is read-only and
                        ' the value is zero.
                        If Me.Payment6 = 0D Then
                            Return False
                        End If
                End Select
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Payment6_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Payment6")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("Payment6_ToolTip", "Enter Payment 6")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment7_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Payment7", value) Then
                ' Uses culture-dependent currency formatting when no user formatting is supplied.
                value = String.Format("{0:c}", Me.Payment7)
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblBookingLine", "Payment7")>
    Public Property Payment7() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Payment7
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Payment7
            Dim changed = ChangePropertyValue(Me.ItemModel.Payment7, value, "Payment7")
            If changed Then Me.RaisePropertyChanged("Payment7")
            If changed Then Me.RaisePropertyChanged("Payment7_Formatted")
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            ' Propagates unsaved state upward only when the line is attached to a collection.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Payment7", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment7_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Payment7", value) Then
                value = XperiosLanguage.GetLanguageString("Payment7", "Payment 7")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment7_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Payment7")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        ' Zero means empty for this field, so a genuine zero payment is also
                        ' hidden in View mode.
                        If Me.Payment7 = 0D Then
                            Return False
                        End If
                End Select
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Payment7_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Payment7")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("Payment7_ToolTip", "Enter Payment 7")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment8_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Payment8", value) Then
                ' Currency fallback for Payment8, applied only when the user hook declines.
                value = String.Format("{0:c}", Me.Payment8)
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblBookingLine", "Payment8")>
    Public Property Payment8() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Payment8
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Payment8
            Dim changed = ChangePropertyValue(Me.ItemModel.Payment8, value, "Payment8")
            If changed Then Me.RaisePropertyChanged("Payment8")
            If changed Then Me.RaisePropertyChanged("Payment8_Formatted")
            ' Flags the model as modified after the notifications have been raised.
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Payment8", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment8_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Payment8", value) Then
                value = XperiosLanguage.GetLanguageString("Payment8", "Payment 8")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment8_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Payment8")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        ' The View-mode zero check reads the amount through the Payment8 getter.
                        If Me.Payment8 = 0D Then
                            Return False
                        End If
                End Select
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Payment8_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Payment8")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("Payment8_ToolTip", "Enter Payment 8")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment9_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Payment9", value) Then
                ' Currency formatting for Payment9 when no user formatter supplies text.
                value = String.Format("{0:c}", Me.Payment9)
            End If
            Return value
        End Get
    End Property

    <VSEditor("tblBookingLine", "Payment9")>
    Public Property Payment9() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Payment9
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue = Me.ItemModel.Payment9
            Dim changed = ChangePropertyValue(Me.ItemModel.Payment9, value, "Payment9")
            If changed Then Me.RaisePropertyChanged("Payment9")
            ' Raised after the Payment9 notification, so listeners see the raw amount change
            ' before the formatted one.
            If changed Then Me.RaisePropertyChanged("Payment9_Formatted")
            CType(Me.ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' Reports the change last, with the amount that was held before this assignment.
            PropertyModified("Payment9", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment9_Label() As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Payment9", value) Then
                value = XperiosLanguage.GetLanguageString("Payment9", "Payment 9")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Payment9_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Payment9")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case ViewModeEnum.View
                        ' Hidden in View mode when zero; any other view mode keeps the field
                        ' visible.
                        If Me.Payment9 = 0D Then
                            Return False
                        End If
                End Select
                Return True
            Case Else
                Return False
        End Select
    End Get
    End Property

    Public ReadOnly Property Payment9_ToolTip() As String
        Get
            Dim value As String = UserDefinedToolTip("Payment9")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("Payment9_ToolTip", "Enter Payment 9")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The date field is nullable, so its display string stays "" unless a user formatter supplies
    ''' text or a date is present.
    ''' </summary>
    Public ReadOnly Property PaymentDate10_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("PaymentDate10", value) Then
                ' Skipping formatting when HasValue is False leaves the result as "", rather than
                ' formatting an empty Nullable.
                If Me.PaymentDate10.HasValue Then
                    ' Unlike the currency amounts, this uses CurrentUICulture explicitly: a
                    ' two-digit day, the UI language's abbreviated month name and a two-digit
                    ' year, joined by hyphens.
                    value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate10)
                End If
            End If
            Return value
        End Get
    End Property

End Class
