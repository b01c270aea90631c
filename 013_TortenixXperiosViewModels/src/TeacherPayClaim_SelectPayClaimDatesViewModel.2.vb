' Exposes the fields of the pay claim item model as bindable properties. Each field also has
' companion label, visibility and tooltip properties, and most have formatted-text and on/off
' checkbox properties that a view binds to by name. Reads go straight to ItemModel. Writes go
' through ChangePropertyValue, then flag the model, this item and, when attached, the parent
' collection as modified, and report the prior value to PropertyModified. Each companion property
' first asks an overridable hook (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility,
' UserDefinedToolTip) and uses a built-in default only when the hook supplies nothing. Setters
' also raise notifications for the dependent Formatted and Visible properties, because those are
' computed from the value on every read rather than stored.
Imports System
Imports System.ComponentModel
Imports System.Threading

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models


Partial Public Class TeacherPayClaim_SelectPayClaimDatesViewModel

#Region " FIELD :  Duration "

    ''' <summary>
    ''' Returns this field's value from the underlying model
    ''' </summary>
    <VSEditor("", "Duration")>
    Public Property Duration As Nullable(Of Integer)
        Get
            ' In the designer there is no model, so a fixed placeholder of 1 is returned to give
            ' the bound control something to render.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return 1
            ' When ItemModel is Nothing the getter ends without a Return, so VB yields the default
            ' of Integer?, which is Nothing.
            If ItemModel Is Nothing = False Then
                ' Both branches give the same result as returning ItemModel.Duration directly: a
                ' missing value comes back as Nothing, never as 0.
                If ItemModel.Duration Is Nothing = False Then
                    Return ItemModel.Duration
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Nullable(Of Integer))
            ' Declared before the model is touched so it can hold the old value, letting
            ' PropertyModified receive it; for example 60 when the user changes 60 to 45.
            Dim CurrentValue As Nullable(Of Integer)
            If ItemModel Is Nothing = False Then
                CurrentValue = ItemModel.Duration
                ' The model field and the new value go to ChangePropertyValue, and notifications
                ' fire only when it returns True, so bound controls are refreshed only for what it
                ' reports as a change.
                If ChangePropertyValue(Of Nullable(Of Integer))(ItemModel.Duration, value, "Duration") = True Then
                    RaisePropertyChanged("Duration")
                    ' Duration_Visible is derived from the value (0 hides it in view mode), so
                    ' bound controls must re-read it whenever Duration changes.
                    RaisePropertyChanged("Duration_Visible")
                End If
                ' These flags are set whether or not ChangePropertyValue reported a change, so
                ' assigning the same value still leaves the model, this item and its collection
                ' marked as modified.
                ItemModel.MarkAsModified()
                ' Only an attached item has been added to the parent collection's list, so only
                ' then is the collection flagged as modified; a detached item skips this step.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the field name together with the value captured before the change, not
                ' the new one.
                Me.PropertyModified(Of Nullable(Of Integer))("Duration", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's label
    ''' </summary>
    Public ReadOnly Property Duration_Label As String
        Get
            ' Starts empty so the hook can fill it through its second argument.
            Dim Label = ""
            ' UserGetLabelDsc returns False when no custom label is supplied; the language table
            ' is then consulted with the field key, and the English text is passed as the default.
            If UserGetLabelDsc("Duration", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Returns this fields value (on or off) to enable/disable this field and its associated data
    ''' </summary>
    Public Property Duration_IsChecked As Boolean
        Get
            ' The checkbox is on exactly when Duration holds a value, and that includes a value of
            ' 0.
            Return Duration.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any clearing so PropertyModified is told the earlier on/off state.
            Dim CurrentValue As Boolean = Duration.HasValue
            Dim NewValue As Nullable(Of Integer)
            ' Unticking clears Duration through its own setter, so the full modified bookkeeping
            ' runs. Ticking assigns nothing, so the getter keeps returning False until a value is
            ' entered.
            If value = False Then
                NewValue = Nothing
                Duration = NewValue
            End If
            ' Raised in both branches so a box the user ticked without a value re-reads the getter
            ' and shows unticked again.
            RaisePropertyChanged("Duration_IsChecked")
            RaisePropertyChanged("Duration_Visible")
            Me.PropertyModified(Of Boolean)("Duration_IsChecked", CurrentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's visibility yes/no
    ''' </summary>
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            ' UserCodeCheckVisibility picks the rule for this field; any result outside the three
            ' handled cases hides the field.
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                    ' The VisibleIfNotDefault rule can hide a field only in read-only view mode;
                    ' in any other mode the field stays visible so the user can edit it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Select Case Duration
                            ' Example: in view mode a Duration of 0 hides the field, while 45
                            ' shows it.
                            Case Is = 0
                                Return False
                            Case Else
                                Return True
                        End Select
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's tooltip, either from the VS editor data or client code
    ''' </summary>
    Public ReadOnly Property Duration_ToolTip As String
        Get
            ' An empty or Nothing result falls back to a generic prompt built from the field name,
            ' because VB string equality treats Nothing and "" alike.
            Dim ToolTip = Me.UserDefinedToolTip("Duration")
            If ToolTip = "" Then
                ToolTip = "Enter Duration"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " FIELD :  LessonIncome "

    ''' <summary>
    ''' Returns this field's value from the underlying model
    ''' </summary>
    <VSEditor("", "LessonIncome")>
    Public Property LessonIncome As Nullable(Of Decimal)
        Get
            ' Design-time placeholder; the Integer 1 widens to a Decimal? of 1.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return 1
            ' Without a model the getter falls through and returns Nothing for this Decimal?.
            If ItemModel Is Nothing = False Then
                If ItemModel.LessonIncome Is Nothing = False Then
                    Return ItemModel.LessonIncome
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Nullable(Of Decimal))
            ' Holds the previous amount so the change log can show what was replaced.
            Dim CurrentValue As Nullable(Of Decimal)
            If ItemModel Is Nothing = False Then
                CurrentValue = ItemModel.LessonIncome
                ' Three notifications are raised here because LessonIncome_Formatted is also
                ' derived from the value.
                If ChangePropertyValue(Of Nullable(Of Decimal))(ItemModel.LessonIncome, value, "LessonIncome") = True Then
                    RaisePropertyChanged("LessonIncome")
                    RaisePropertyChanged("LessonIncome_Formatted")
                    RaisePropertyChanged("LessonIncome_Visible")
                End If
                ' Marking happens after the notifications, so handlers reacting to LessonIncome
                ' see the new value before the modified flags are set.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Nullable(Of Decimal))("LessonIncome", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's value from the underlying model, formatted
    ''' </summary>
    Public ReadOnly Property LessonIncome_Formatted As String
        Get
            ' Starts empty so a user formatter hook can supply the whole text.
            Dim FormattedValue = ""
            If UserGetFormattedValue("LessonIncome", FormattedValue) = False Then
                ' The plain {0} placeholder has no format specifier, so the current culture's
                ' default decimal text is used; 12.50 gives "12.50" under a culture with a point
                ' separator. A missing value renders as an empty string, because String.Format
                ' prints a null argument as nothing.
                FormattedValue = String.Format("{0}", LessonIncome)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's label
    ''' </summary>
    Public ReadOnly Property LessonIncome_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("LessonIncome", Label) = False Then
                ' The key matches the property name, and the spaced English text is used only when
                ' the language table has no entry for it.
                Label = XperiosLanguage.GetLanguageString("LessonIncome", "Lesson Income")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Returns this fields value (on or off) to enable/disable this field and its associated data
    ''' </summary>
    Public Property LessonIncome_IsChecked As Boolean
        Get
            ' As with Duration, the box reports whether any amount is stored, so an amount of 0
            ' still shows as ticked.
            Return LessonIncome.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = LessonIncome.HasValue
            Dim NewValue As Nullable(Of Decimal)
            ' Only unticking changes the model, by setting LessonIncome to Nothing; ticking leaves
            ' it empty until an amount is typed.
            If value = False Then
                NewValue = Nothing
                LessonIncome = NewValue
            End If
            ' Visibility is re-raised because clearing the value can change what the
            ' VisibleIfNotDefault rule decides.
            RaisePropertyChanged("LessonIncome_IsChecked")
            RaisePropertyChanged("LessonIncome_Visible")
            Me.PropertyModified(Of Boolean)("LessonIncome_IsChecked", CurrentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's visibility yes/no
    ''' </summary>
    Public ReadOnly Property LessonIncome_Visible As Boolean
        Get
            ' The same three-way rule as the other fields, with the user hook deciding per field.
            Select Case UserCodeCheckVisibility("LessonIncome")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode a stored amount of 0 hides the field, while 250 shows it.
                        Select Case LessonIncome
                            Case Is = 0
                                Return False
                            Case Else
                                Return True
                        End Select
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's tooltip, either from the VS editor data or client code
    ''' </summary>
    Public ReadOnly Property LessonIncome_ToolTip As String
        Get
            ' The hook result wins whenever it is non-empty.
            Dim ToolTip = Me.UserDefinedToolTip("LessonIncome")
            If ToolTip = "" Then
                ToolTip = "Enter LessonIncome"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " FIELD :  PayAmount "

    ''' <summary>
    ''' Returns this field's value from the underlying model
    ''' </summary>
    <VSEditor("", "PayAmount")>
    Public Property PayAmount As Nullable(Of Decimal)
        Get
            ' Design-time placeholder amount of 1.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel Is Nothing = False Then
                If ItemModel.PayAmount Is Nothing = False Then
                    Return ItemModel.PayAmount
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Nullable(Of Decimal))
            ' Holds the amount before ChangePropertyValue so the prior value can be reported.
            Dim CurrentValue As Nullable(Of Decimal)
            If ItemModel Is Nothing = False Then
                CurrentValue = ItemModel.PayAmount
                ' When ChangePropertyValue reports a change, both the currency text and the
                ' visibility are refreshed along with the value.
                If ChangePropertyValue(Of Nullable(Of Decimal))(ItemModel.PayAmount, value, "PayAmount") = True Then
                    RaisePropertyChanged("PayAmount")
                    RaisePropertyChanged("PayAmount_Formatted")
                    RaisePropertyChanged("PayAmount_Visible")
                End If
                ' Runs even when the amount did not change, so any assignment counts as an edit.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Nullable(Of Decimal))("PayAmount", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's value from the underlying model, formatted
    ''' </summary>
    Public ReadOnly Property PayAmount_Formatted As String
        Get
            Dim FormattedValue = ""
            If UserGetFormattedValue("PayAmount", FormattedValue) = False Then
                ' The c specifier formats as currency with the current thread culture, since no
                ' provider is passed. For example, 1234.5 under an en-GB culture gives
                ' "£1,234.50", and no value gives an empty string.
                FormattedValue = String.Format("{0:c}", PayAmount)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's label
    ''' </summary>
    Public ReadOnly Property PayAmount_Label As String
        Get
            Dim Label = ""
            ' Custom labels from the hook take priority over the language table.
            If UserGetLabelDsc("PayAmount", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("PayAmount", "Pay Amount")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Returns this fields value (on or off) to enable/disable this field and its associated data
    ''' </summary>
    Public Property PayAmount_IsChecked As Boolean
        Get
            ' Ticked whenever an amount is present, including zero.
            Return PayAmount.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = PayAmount.HasValue
            Dim NewValue As Nullable(Of Decimal)
            ' Unticking sets PayAmount to Nothing through its setter, so its notifications and
            ' modified flags run as for a typed change.
            If value = False Then
                NewValue = Nothing
                PayAmount = NewValue
            End If
            RaisePropertyChanged("PayAmount_IsChecked")
            RaisePropertyChanged("PayAmount_Visible")
            ' Reports the box's earlier state, which reflects whether an amount existed before the
            ' change.
            Me.PropertyModified(Of Boolean)("PayAmount_IsChecked", CurrentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's visibility yes/no
    ''' </summary>
    Public ReadOnly Property PayAmount_Visible As Boolean
        Get
            ' Unknown visibility results hide the field through the final Case Else.
            Select Case UserCodeCheckVisibility("PayAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode an amount of 0 hides the field, while 19.99 shows it; in
                        ' edit modes it always shows under this rule.
                        Select Case PayAmount
                            Case Is = 0
                                Return False
                            Case Else
                                Return True
                        End Select
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's tooltip, either from the VS editor data or client code
    ''' </summary>
    Public ReadOnly Property PayAmount_ToolTip As String
        Get
            ' Falls back to a generic prompt when no tooltip is defined for the field.
            Dim ToolTip = Me.UserDefinedToolTip("PayAmount")
            If ToolTip = "" Then
                ToolTip = "Enter PayAmount"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " FIELD :  PayClaimDate "

    ''' <summary>
    ''' Returns this field's value from the underlying model
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "PayClaimDate")>
    Public Property PayClaimDate As Date
        Get
            ' Date cannot be Nothing, so the designer gets a fixed placeholder date instead of a
            ' number.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' Without a model the getter ends with no Return, so the result is Date's default,
            ' Date.MinValue; the visibility rule below treats that value as unset.
            If ItemModel Is Nothing = False Then
                Return ItemModel.PayClaimDate
            End If
        End Get
        Set(value As Date)
            ' The model check comes first here, and the old value is captured inside it just
            ' before the change is attempted.
            If ItemModel Is Nothing = False Then
                Dim CurrentValue As Date = ItemModel.PayClaimDate
                ' There is no IsChecked companion for this field, because a non-nullable Date
                ' always has a value to show.
                If ChangePropertyValue(Of Date)(ItemModel.PayClaimDate, value, "PayClaimDate") = True Then
                    RaisePropertyChanged("PayClaimDate")
                    RaisePropertyChanged("PayClaimDate_Formatted")
                    RaisePropertyChanged("PayClaimDate_Visible")
                End If
                ' As with the other fields, the modified flags are set even when
                ' ChangePropertyValue reports no change.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Date)("PayClaimDate", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's value from the underlying model, formatted
    ''' </summary>
    Public ReadOnly Property PayClaimDate_Formatted As String
        Get
            ' Starts empty so a user formatter hook can replace the date text entirely.
            Dim FormattedValue = ""
            If UserGetFormattedValue("PayClaimDate", FormattedValue) = False Then
                ' Formatted with the UI culture rather than the current culture, giving a
                ' two-digit day, the culture's abbreviated month name and a two-digit year joined
                ' by hyphens. No null check is needed because a Date always has a value.
                FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PayClaimDate)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's label
    ''' </summary>
    Public ReadOnly Property PayClaimDate_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("PayClaimDate", Label) = False Then
                ' Falls back to the English text only when the language table lacks the key.
                Label = XperiosLanguage.GetLanguageString("PayClaimDate", "Pay Claim Date")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's visibility yes/no
    ''' </summary>
    Public ReadOnly Property PayClaimDate_Visible As Boolean
        Get
            ' The user hook decides whether the claim date is always shown, never shown or shown
            ' only when set.
            Select Case UserCodeCheckVisibility("PayClaimDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Select Case PayClaimDate
                            ' Date.MinValue is the default Date and the value the getter yields
                            ' when no model is loaded, so in view mode an unset date is hidden.
                            Case Is = Date.MinValue
                                Return False
                            Case Else
                                Return True
                        End Select
                    End If
                    ' Outside view mode the date is shown even when unset, so the user can fill it
                    ' in.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's tooltip, either from the VS editor data or client code
    ''' </summary>
    Public ReadOnly Property PayClaimDate_ToolTip As String
        Get
            ' An empty hook result yields the generic prompt.
            Dim ToolTip = Me.UserDefinedToolTip("PayClaimDate")
            If ToolTip = "" Then
                ToolTip = "Enter PayClaimDate"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " FIELD :  PayClaimProcessed "

    ''' <summary>
    ''' Returns this field's value from the underlying model
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "PayClaimProcessed")>
    Public Property PayClaimProcessed As Nullable(Of Date)
        Get
            ' Design-time placeholder for this nullable date, so the designer shows formatted
            ' text.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' With no model the getter falls through and returns Nothing for this Date?.
            If ItemModel Is Nothing = False Then
                If ItemModel.PayClaimProcessed Is Nothing = False Then
                    Return ItemModel.PayClaimProcessed
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Nullable(Of Date))
            ' Holds the previous processed date, or Nothing if the claim had none, for
            ' PropertyModified.
            Dim CurrentValue As Nullable(Of Date)
            If ItemModel Is Nothing = False Then
                CurrentValue = ItemModel.PayClaimProcessed
                ' A change refreshes the value, its formatted text and its visibility, since both
                ' companions read the date.
                If ChangePropertyValue(Of Nullable(Of Date))(ItemModel.PayClaimProcessed, value, "PayClaimProcessed") = True Then
                    RaisePropertyChanged("PayClaimProcessed")
                    RaisePropertyChanged("PayClaimProcessed_Formatted")
                    RaisePropertyChanged("PayClaimProcessed_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the old processed date, which lets listeners see whether the claim was
                ' already marked.
                Me.PropertyModified(Of Nullable(Of Date))("PayClaimProcessed", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's value from the underlying model, formatted
    ''' </summary>
    Public ReadOnly Property PayClaimProcessed_Formatted As String
        Get
            ' Stays empty unless the hook or the date supplies text.
            Dim FormattedValue = ""
            If UserGetFormattedValue("PayClaimProcessed", FormattedValue) = False Then
                ' This guard is needed because, unlike PayClaimDate, the value can be Nothing;
                ' with no date the formatted text stays empty.
                If PayClaimProcessed Is Nothing = False Then
                    FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PayClaimProcessed)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's label
    ''' </summary>
    Public ReadOnly Property PayClaimProcessed_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("PayClaimProcessed", Label) = False Then
                ' The key is the property name; the spaced text is the English fallback.
                Label = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Returns this fields value (on or off) to enable/disable this field and its associated data
    ''' </summary>
    Public Property PayClaimProcessed_IsChecked As Boolean
        Get
            ' Ticked exactly when a processed date is stored.
            Return PayClaimProcessed.HasValue
        End Get
        Set(value As Boolean)
            ' Earlier state captured before either branch changes the date.
            Dim CurrentValue As Boolean = PayClaimProcessed.HasValue
            Dim NewValue As Nullable(Of Date)
            ' Unlike the other checkboxes, ticking here writes a value, so the box stays on when
            ' the getter re-reads HasValue. Unticking clears the date.
            If value = False Then
                NewValue = Nothing
                PayClaimProcessed = NewValue
            Else
                ' Date.Now.Date drops the time of day, so ticking at 15:42 stores midnight of the
                ' same local day. Ticking again replaces any earlier date with today's.
                PayClaimProcessed = Date.Now.Date
            End If
            RaisePropertyChanged("PayClaimProcessed_IsChecked")
            RaisePropertyChanged("PayClaimProcessed_Visible")
            ' The box's previous on/off state goes to PropertyModified after the date itself has
            ' already been reported by the setter.
            Me.PropertyModified(Of Boolean)("PayClaimProcessed_IsChecked", CurrentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's visibility yes/no
    ''' </summary>
    Public ReadOnly Property PayClaimProcessed_Visible As Boolean
        Get
            ' Visibility rule comes from the user hook, as for the other fields.
            Select Case UserCodeCheckVisibility("PayClaimProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This field is tested for Nothing rather than a numeric default: in view
                        ' mode a missing date hides the field and any date shows it.
                        If PayClaimProcessed Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' In edit modes the field is shown even without a date, so it can be ticked or
                    ' entered.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's tooltip, either from the VS editor data or client code
    ''' </summary>
    Public ReadOnly Property PayClaimProcessed_ToolTip As String
        Get
            ' Non-empty hook text overrides the generic prompt.
            Dim ToolTip = Me.UserDefinedToolTip("PayClaimProcessed")
            If ToolTip = "" Then
                ToolTip = "Enter PayClaimProcessed"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " FIELD :  TravelAmount "

    ''' <summary>
    ''' Returns this field's value from the underlying model
    ''' </summary>
    <VSEditor("", "TravelAmount")>
    Public Property TravelAmount As Nullable(Of Decimal)
        Get
            ' Design-time placeholder amount of 1.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel Is Nothing = False Then
                ' A missing travel amount comes back as Nothing, never as 0, so the checkbox can
                ' tell the two apart.
                If ItemModel.TravelAmount Is Nothing = False Then
                    Return ItemModel.TravelAmount
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Nullable(Of Decimal))
            ' Prior amount kept for PropertyModified.
            Dim CurrentValue As Nullable(Of Decimal)
            If ItemModel Is Nothing = False Then
                CurrentValue = ItemModel.TravelAmount
                ' When ChangePropertyValue reports a change, the currency text and visibility are
                ' refreshed along with the value.
                If ChangePropertyValue(Of Nullable(Of Decimal))(ItemModel.TravelAmount, value, "TravelAmount") = True Then
                    RaisePropertyChanged("TravelAmount")
                    RaisePropertyChanged("TravelAmount_Formatted")
                    RaisePropertyChanged("TravelAmount_Visible")
                End If
                ItemModel.MarkAsModified()
                ' The collection is flagged only for an attached item; a detached one has not been
                ' added to the collection's list.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Nullable(Of Decimal))("TravelAmount", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's value from the underlying model, formatted
    ''' </summary>
    Public ReadOnly Property TravelAmount_Formatted As String
        Get
            Dim FormattedValue = ""
            If UserGetFormattedValue("TravelAmount", FormattedValue) = False Then
                ' Currency format under the current thread culture: 8.4 gives "£8.40" under en-GB,
                ' and an empty value gives "".
                FormattedValue = String.Format("{0:c}", TravelAmount)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's label
    ''' </summary>
    Public ReadOnly Property TravelAmount_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("TravelAmount", Label) = False Then
                ' Custom label from the hook, or else the language table entry with English
                ' fallback.
                Label = XperiosLanguage.GetLanguageString("TravelAmount", "Travel Amount")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Returns this fields value (on or off) to enable/disable this field and its associated data
    ''' </summary>
    Public Property TravelAmount_IsChecked As Boolean
        Get
            ' Ticked whenever any travel amount is stored, including 0.
            Return TravelAmount.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = TravelAmount.HasValue
            Dim NewValue As Nullable(Of Decimal)
            ' Unticking clears the amount through the setter; ticking leaves it empty until the
            ' user types one.
            If value = False Then
                NewValue = Nothing
                TravelAmount = NewValue
            End If
            ' The visibility notification follows because clearing can change the
            ' VisibleIfNotDefault outcome.
            RaisePropertyChanged("TravelAmount_IsChecked")
            RaisePropertyChanged("TravelAmount_Visible")
            Me.PropertyModified(Of Boolean)("TravelAmount_IsChecked", CurrentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's visibility yes/no
    ''' </summary>
    Public ReadOnly Property TravelAmount_Visible As Boolean
        Get
            ' Results outside the three known rules hide the field.
            Select Case UserCodeCheckVisibility("TravelAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode a travel amount of 0 hides the field, while 12 shows it.
                        Select Case TravelAmount
                            Case Is = 0
                                Return False
                            Case Else
                                Return True
                        End Select
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's tooltip, either from the VS editor data or client code
    ''' </summary>
    Public ReadOnly Property TravelAmount_ToolTip As String
        Get
            ' An empty or Nothing tooltip falls back to the generic prompt.
            Dim ToolTip = Me.UserDefinedToolTip("TravelAmount")
            If ToolTip = "" Then
                ToolTip = "Enter TravelAmount"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " FIELD :  TravelDistance "

    ''' <summary>
    ''' Returns this field's value from the underlying model
    ''' </summary>
    <VSEditor("", "TravelDistance")>
    Public Property TravelDistance As Nullable(Of Decimal)
        Get
            ' Design-time placeholder distance of 1.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel Is Nothing = False Then
                ' A missing distance is returned as Nothing rather than 0.
                If ItemModel.TravelDistance Is Nothing = False Then
                    Return ItemModel.TravelDistance
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Nullable(Of Decimal))
            ' Earlier distance kept so the change can be reported with its old value.
            Dim CurrentValue As Nullable(Of Decimal)
            If ItemModel Is Nothing = False Then
                CurrentValue = ItemModel.TravelDistance
                ' A change refreshes the distance, its plain formatted text and its visibility.
                If ChangePropertyValue(Of Nullable(Of Decimal))(ItemModel.TravelDistance, value, "TravelDistance") = True Then
                    RaisePropertyChanged("TravelDistance")
                    RaisePropertyChanged("TravelDistance_Formatted")
                    RaisePropertyChanged("TravelDistance_Visible")
                End If
                ' Any assignment marks the model as modified, even one that leaves the distance
                ' unchanged.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Nullable(Of Decimal))("TravelDistance", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's value from the underlying model, formatted
    ''' </summary>
    Public ReadOnly Property TravelDistance_Formatted As String
        Get
            Dim FormattedValue = ""
            If UserGetFormattedValue("TravelDistance", FormattedValue) = False Then
                ' Plain {0} formatting without a unit or currency: 12.5 gives "12.5" under a
                ' culture with a point separator, and no value gives "".
                FormattedValue = String.Format("{0}", TravelDistance)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's label
    ''' </summary>
    Public ReadOnly Property TravelDistance_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("TravelDistance", Label) = False Then
                ' The language table lookup uses the field key, with the spaced English text as
                ' default.
                Label = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Returns this fields value (on or off) to enable/disable this field and its associated data
    ''' </summary>
    Public Property TravelDistance_IsChecked As Boolean
        Get
            ' Ticked whenever a distance is stored, even 0.
            Return TravelDistance.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = TravelDistance.HasValue
            Dim NewValue As Nullable(Of Decimal)
            ' Only unticking changes the model, setting the distance to Nothing; ticking alone
            ' stores nothing.
            If value = False Then
                NewValue = Nothing
                TravelDistance = NewValue
            End If
            ' Both notifications are raised so a ticked box without a value reverts to unticked on
            ' re-read.
            RaisePropertyChanged("TravelDistance_IsChecked")
            RaisePropertyChanged("TravelDistance_Visible")
            Me.PropertyModified(Of Boolean)("TravelDistance_IsChecked", CurrentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Returns this field's visibility yes/no
    ''' </summary>
    Public ReadOnly Property TravelDistance_Visible As Boolean
        Get
            ' The user hook chooses the visibility rule for the distance.
            Select Case UserCodeCheckVisibility("TravelDistance")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode a distance of 0 hides the field, while 3.5 shows it.
                        Select Case TravelDistance
                            Case Is = 0
                                Return False
                            Case Else
                                Return True
                        End Select
                    End If
                    ' Under VisibleIfNotDefault the field is always shown outside view mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns this field's tooltip, either from the VS editor data or client code
    ''' </summary>
    Public ReadOnly Property TravelDistance_ToolTip As String
        Get
            ' Non-empty hook text is used as is; otherwise the generic prompt is built from the
            ' field name.
            Dim ToolTip = Me.UserDefinedToolTip("TravelDistance")
            If ToolTip = "" Then
                ToolTip = "Enter TravelDistance"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

End Class
