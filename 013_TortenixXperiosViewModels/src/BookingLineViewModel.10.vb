' Exposes a run of booking-line fields to data binding: each field has a value property that reads
' and writes through ItemModel, plus companion _Label, _ToolTip and _Visible properties, and for
' some fields _IsChecked and _Formatted. Each value setter follows the same sequence. It captures
' the old model value and lets ChangePropertyValue apply the new one, raising notifications only
' when a change is reported. It then marks ItemModel, the parent collection (when Attached) and
' this view model as modified, and finally reports the old value through PropertyModified. Labels,
' tooltips, formatted text and visibility first ask user-code hooks and fall back to
' XperiosLanguage strings or built-in rules. Setters also raise change notifications for some
' companions, because those companions read the value property.
Imports Tortenix.Xperios.Core

Partial Public Class BookingLineViewModel

#Region "Properties"

    ''' <summary>
    ''' The attribute carries the tblBookingLine table name and the PaymentScheduleLine8 column name
    ''' for this bound property.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentScheduleLine8")>
    Public Property PaymentScheduleLine8 As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed value and never reads ItemModel. Without a model the
            ' getter yields Nothing, so bindings see an unset Guid? rather than failing on a
            ' missing model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PaymentScheduleLine8.HasValue Then
                    Return ItemModel.PaymentScheduleLine8
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Without an ItemModel the assignment is dropped entirely: the value does not change,
            ' no modified flags are set and PropertyModified is not called.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' can report what the field held before this assignment.
                Dim OldValue As Nullable(Of Guid) = ItemModel.PaymentScheduleLine8
                ' Only the notifications depend on ChangePropertyValue reporting a change.
                ' _Visible is raised too because, in View mode, visibility turns on whether this
                ' Guid has a value.
                If ChangePropertyValue(ItemModel.PaymentScheduleLine8, value, "PaymentScheduleLine8") Then
                    RaisePropertyChanged("PaymentScheduleLine8")
                    RaisePropertyChanged("PaymentScheduleLine8_Visible")
                End If
                ' The modified bookkeeping from here on runs even when ChangePropertyValue
                ' reported no change. Assigning the value the field already holds still marks the
                ' model, the parent collection and this view model as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is only touched while Attached, so a line that is not attached
                ' never flags a collection.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Called last, after every modified flag is set, passing the value captured before
                ' the change.
                Me.PropertyModified("PaymentScheduleLine8", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentScheduleLine8_Label As String
        Get
            Dim Result As String = ""
            ' A label supplied by the user hook wins. Otherwise the language string keyed by the
            ' field name is used, with the English text as its default.
            If Not UserGetLabelDsc("PaymentScheduleLine8", Result) Then
                Result = XperiosLanguage.GetLanguageString("PaymentScheduleLine8", "Payment Schedule Line 8")
            End If
            Return Result
        End Get
    End Property

    Public Property PaymentScheduleLine8_IsChecked As Boolean
        Get
            ' The checked state is derived purely from whether the Guid has a value; no separate
            ' flag is stored.
            Return PaymentScheduleLine8.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = PaymentScheduleLine8.HasValue
            ' Unchecking clears the value through the PaymentScheduleLine8 setter, so all of its
            ' modified bookkeeping runs. Checking creates no value, so the getter keeps returning
            ' False until a Guid is assigned elsewhere.
            If value = False Then
                PaymentScheduleLine8 = Nothing
            End If
            ' These notifications and the PropertyModified call run on every assignment, even when
            ' the box was already in the requested state.
            RaisePropertyChanged("PaymentScheduleLine8_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine8_Visible")
            ' The old value reported here is the previous HasValue Boolean, not the Guid itself.
            Me.PropertyModified("PaymentScheduleLine8_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentScheduleLine8_Visible As Boolean
        Get
            ' User code decides first, and Hide or Show is final. Notspecified falls back to the
            ' mode rule below, and any other result hides the field.
            Select Case UserCodeCheckVisibility("PaymentScheduleLine8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an unset field is hidden; in any other mode it is shown so it
                    ' can be filled in. For example, a line with no PaymentScheduleLine8 shows the
                    ' field while editing but hides it while viewing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PaymentScheduleLine8.HasValue = False Then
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

    Public ReadOnly Property PaymentScheduleLine8_ToolTip As String
        Get
            ' An empty result from the user hook falls back to the language string keyed with the
            ' _ToolTip suffix. Visual Basic string equality also treats Nothing as equal to an
            ' empty string, so a Nothing result falls back as well.
            Dim Result As String = UserDefinedToolTip("PaymentScheduleLine8")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PaymentScheduleLine8_ToolTip", "Enter Payment Schedule Line 8")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' PaymentScheduleLine9 repeats the PaymentScheduleLine8 pattern: same getter rules, same
    ''' setter sequence and same companion properties.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentScheduleLine9")>
    Public Property PaymentScheduleLine9 As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PaymentScheduleLine9.HasValue Then
                    Return ItemModel.PaymentScheduleLine9
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' A missing ItemModel drops the assignment with no flags set, as for every value
            ' setter here.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.PaymentScheduleLine9
                ' _Visible is notified alongside the value because the View-mode visibility rule
                ' reads HasValue.
                If ChangePropertyValue(ItemModel.PaymentScheduleLine9, value, "PaymentScheduleLine9") Then
                    RaisePropertyChanged("PaymentScheduleLine9")
                    RaisePropertyChanged("PaymentScheduleLine9_Visible")
                End If
                ' This runs whether or not ChangePropertyValue reported a change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PaymentScheduleLine9", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentScheduleLine9_Label As String
        Get
            Dim Result As String = ""
            ' The user label hook takes precedence over the language string.
            If Not UserGetLabelDsc("PaymentScheduleLine9", Result) Then
                Result = XperiosLanguage.GetLanguageString("PaymentScheduleLine9", "Payment Schedule Line 9")
            End If
            Return Result
        End Get
    End Property

    Public Property PaymentScheduleLine9_IsChecked As Boolean
        Get
            Return PaymentScheduleLine9.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = PaymentScheduleLine9.HasValue
            ' Checking leaves the field unset; only unchecking changes the value, and it does so
            ' through the full setter path.
            If value = False Then
                PaymentScheduleLine9 = Nothing
            End If
            RaisePropertyChanged("PaymentScheduleLine9_IsChecked")
            RaisePropertyChanged("PaymentScheduleLine9_Visible")
            Me.PropertyModified("PaymentScheduleLine9_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentScheduleLine9_Visible As Boolean
        Get
            ' The same decision order applies: user Hide or Show, then the View-mode rule for
            ' Notspecified, and otherwise hidden.
            Select Case UserCodeCheckVisibility("PaymentScheduleLine9")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PaymentScheduleLine9.HasValue = False Then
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

    Public ReadOnly Property PaymentScheduleLine9_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("PaymentScheduleLine9")
            ' A Nothing or empty user tooltip falls back to the language string.
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PaymentScheduleLine9_ToolTip", "Enter Payment Schedule Line 9")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Besides the table and column names, the attribute carries a MaxLength of 4 for this string
    ''' field.
    ''' </summary>
    <VSEditor("tblBookingLine", "PrerequisiteDate", MaxLength:=4)>
    Public Property PrerequisiteDate As String
        Get
            ' Design mode returns a fixed descriptive string. With a model, the model string is
            ' passed through unchanged, including Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(PrerequisiteDate Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PrerequisiteDate
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored completely, so this setter can never store Nothing. An
            ' empty string is accepted and passed on to ChangePropertyValue.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.PrerequisiteDate
                ' Only PrerequisiteDate itself is notified, since this field has no _Formatted or
                ' _IsChecked companion.
                If ChangePropertyValue(ItemModel.PrerequisiteDate, value, "PrerequisiteDate") Then
                    RaisePropertyChanged("PrerequisiteDate")
                End If
                ' The modified flags and PropertyModified run even when the new string equals the
                ' old one.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PrerequisiteDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PrerequisiteDate_Label As String
        Get
            Dim Result As String = ""
            ' A user-supplied label replaces the default language string.
            If Not UserGetLabelDsc("PrerequisiteDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("PrerequisiteDate", "Prerequisite Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property PrerequisiteDate_Visible As Boolean
        Get
            ' User code decides first; Notspecified falls back to the View-mode empty check, and
            ' any other value hides the field.
            Select Case UserCodeCheckVisibility("PrerequisiteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visual Basic string equality treats Nothing as an empty string, so in
                        ' View mode the field hides whether the model holds Nothing or an empty
                        ' string.
                        If PrerequisiteDate = "" Then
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

    Public ReadOnly Property PrerequisiteDate_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the keyed language string.
            Dim Result As String = UserDefinedToolTip("PrerequisiteDate")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PrerequisiteDate_ToolTip", "Enter Prerequisite Date")
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblBookingLine", "PrerequisiteResult")>
    Public Property PrerequisiteResult As Boolean
        Get
            ' Booleans have no unset state, so design mode and the no-model case both read as
            ' False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PrerequisiteResult
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Unlike the string setters there is no Nothing check on the value; only a missing
            ' ItemModel stops the assignment.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.PrerequisiteResult
                ' Only PrerequisiteResult is notified, because its visibility never depends on the
                ' value.
                If ChangePropertyValue(ItemModel.PrerequisiteResult, value, "PrerequisiteResult") Then
                    RaisePropertyChanged("PrerequisiteResult")
                End If
                ' The bookkeeping runs even when the Boolean did not change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PrerequisiteResult", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PrerequisiteResult_Label As String
        Get
            Dim Result As String = ""
            ' The user label hook wins over the language string.
            If Not UserGetLabelDsc("PrerequisiteResult", Result) Then
                Result = XperiosLanguage.GetLanguageString("PrerequisiteResult", "Prerequisite Result")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property PrerequisiteResult_Visible As Boolean
        Get
            ' Hide and Show from user code are final; any unrecognised result hides the field.
            Select Case UserCodeCheckVisibility("PrerequisiteResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified always shows the field, in View mode too, since a Boolean has
                    ' no empty value to hide.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PrerequisiteResult_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("PrerequisiteResult")
            ' An empty or Nothing user tooltip falls back to the language string.
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PrerequisiteResult_ToolTip", "Enter Prerequisite Result")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ProcessedDate_Formatted As String
        Get
            Dim Result As String = ""
            ' A user-supplied formatted value wins. Otherwise an unset date yields an empty
            ' string.
            If Not UserGetFormattedValue("ProcessedDate", Result) Then
                If ProcessedDate.HasValue Then
                    ' A set date renders as a two-digit day, abbreviated month name and two-digit
                    ' year, separated by dashes. The month name comes from the current thread's UI
                    ' culture rather than its formatting culture.
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessedDate)
                End If
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblBookingLine", "ProcessedDate")>
    Public Property ProcessedDate As Nullable(Of Date)
        Get
            ' Design mode returns a fixed date produced by CDate, without reading ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' An unset model date, or a missing model, yields Nothing, which the _Formatted
                ' property turns into an empty string.
                If ItemModel.ProcessedDate.HasValue Then
                    Return ItemModel.ProcessedDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' A missing ItemModel drops the assignment without any bookkeeping.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Date) = ItemModel.ProcessedDate
                ' A real change refreshes _Formatted and _Visible too, because both read
                ' ProcessedDate.
                If ChangePropertyValue(ItemModel.ProcessedDate, value, "ProcessedDate") Then
                    RaisePropertyChanged("ProcessedDate")
                    RaisePropertyChanged("ProcessedDate_Formatted")
                    RaisePropertyChanged("ProcessedDate_Visible")
                End If
                ' The modified flags and PropertyModified run even when the date did not change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ProcessedDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ProcessedDate_Label As String
        Get
            Dim Result As String = ""
            ' The user label hook takes precedence over the language string.
            If Not UserGetLabelDsc("ProcessedDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("ProcessedDate", "Processed Date")
            End If
            Return Result
        End Get
    End Property

    Public Property ProcessedDate_IsChecked As Boolean
        Get
            ' Checked simply means a processed date is present.
            Return ProcessedDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = ProcessedDate.HasValue
            ' Unlike the Guid fields, checking assigns today's date from Date.Now.Date, with the
            ' time part at midnight. It does so even when a date is already set, replacing that
            ' date. Unchecking assigns Nothing, and both paths go through the ProcessedDate setter
            ' and its bookkeeping.
            ProcessedDate = If(value, New Nullable(Of Date)(Date.Now.Date), Nothing)
            RaisePropertyChanged("ProcessedDate_IsChecked")
            RaisePropertyChanged("ProcessedDate_Visible")
            ' The old value reported is the previous HasValue, captured before the assignment
            ' above.
            Me.PropertyModified("ProcessedDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ProcessedDate_Visible As Boolean
        Get
            ' User Hide or Show is final; Notspecified applies the View-mode empty check, and
            ' anything else hides.
            Select Case UserCodeCheckVisibility("ProcessedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a line with no processed date hides the field; in other
                        ' modes it stays visible.
                        If ProcessedDate.HasValue = False Then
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

    Public ReadOnly Property ProcessedDate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ProcessedDate")
            ' An empty or Nothing user tooltip falls back to the language string.
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ProcessedDate_ToolTip", "Enter Processed Date")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries a MaxLength of 10000 for this string field.
    ''' </summary>
    <VSEditor("tblBookingLine", "Reason", MaxLength:=10000)>
    Public Property Reason As String
        Get
            ' Design mode returns a fixed descriptive string. Otherwise the model string is passed
            ' through, or Nothing is returned when there is no model.
            If Bootstrapper.IsDesignMode Then
                Return "(Reason Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Reason
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so Reason can be set to an empty string but never
            ' cleared to Nothing through this setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Reason
                ' Only Reason is notified; its visibility companion is not raised here.
                If ChangePropertyValue(ItemModel.Reason, value, "Reason") Then
                    RaisePropertyChanged("Reason")
                End If
                ' The bookkeeping runs even if the text is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("Reason", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Reason_Label As String
        Get
            Dim Result As String = ""
            ' A user-defined label replaces the language string keyed by the field name.
            If Not UserGetLabelDsc("Reason", Result) Then
                Result = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Reason_Visible As Boolean
        Get
            ' The same decision order applies: user Hide or Show, then the View-mode rule for
            ' Notspecified, and otherwise hidden.
            Select Case UserCodeCheckVisibility("Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and an empty string both compare equal to an empty string here,
                        ' so in View mode either one hides the field.
                        If Reason = "" Then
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

    Public ReadOnly Property Reason_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the language string.
            Dim Result As String = UserDefinedToolTip("Reason")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Reason_ToolTip", "Enter Reason")
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblBookingLine", "Remission")>
    Public Property Remission As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed Guid; otherwise an unset model value or a missing model
            ' yields Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Remission.HasValue Then
                    Return ItemModel.Remission
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' A missing ItemModel drops the assignment without any bookkeeping.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.Remission
                ' _Visible is raised with the value because the View-mode rule reads HasValue.
                If ChangePropertyValue(ItemModel.Remission, value, "Remission") Then
                    RaisePropertyChanged("Remission")
                    RaisePropertyChanged("Remission_Visible")
                End If
                ' The modified flags and PropertyModified run whether or not the value changed.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("Remission", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Remission_Label As String
        Get
            Dim Result As String = ""
            ' The user label hook wins over the language string.
            If Not UserGetLabelDsc("Remission", Result) Then
                Result = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return Result
        End Get
    End Property

    Public Property Remission_IsChecked As Boolean
        Get
            Return Remission.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = Remission.HasValue
            ' Checking leaves Remission unset; only unchecking changes the value, via the
            ' Remission setter.
            If value = False Then
                Remission = Nothing
            End If
            RaisePropertyChanged("Remission_IsChecked")
            RaisePropertyChanged("Remission_Visible")
            Me.PropertyModified("Remission_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Remission_Visible As Boolean
        Get
            ' User Hide or Show is final; Notspecified uses the View-mode HasValue check, and
            ' anything else hides.
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Remission.HasValue = False Then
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

    Public ReadOnly Property Remission_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the language string.
            Dim Result As String = UserDefinedToolTip("Remission")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim Result As String = ""
            ' A user-supplied formatted value wins over the default currency text.
            If Not UserGetFormattedValue("RemissionAmt", Result) Then
                ' The currency specifier uses String.Format's default culture, the current thread
                ' culture, not the UI culture used by ProcessedDate_Formatted. For example, under
                ' an en-US culture, 12.5 becomes "$12.50".
                Result = String.Format("{0:c}", RemissionAmt)
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblBookingLine", "RemissionAmt")>
    Public Property RemissionAmt As Decimal
        Get
            ' Design mode reads as 1 and a missing model reads as 0. With no model, the View-mode
            ' rule therefore hides the field.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RemissionAmt
            Else
                Return 0D
            End If
        End Get
        Set(ByVal value As Decimal)
            ' A missing ItemModel drops the assignment without any bookkeeping.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.RemissionAmt
                If ChangePropertyValue(ItemModel.RemissionAmt, value, "RemissionAmt") Then
                    ' _Formatted is refreshed because its text is derived from the amount.
                    RaisePropertyChanged("RemissionAmt")
                    RaisePropertyChanged("RemissionAmt_Formatted")
                End If
                ' The bookkeeping runs even when the amount is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("RemissionAmt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionAmt_Label As String
        Get
            Dim Result As String = ""
            ' The user label hook takes precedence over the language string.
            If Not UserGetLabelDsc("RemissionAmt", Result) Then
                Result = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            ' User Hide or Show is final; Notspecified applies the View-mode zero check, and
            ' anything else hides.
            Select Case UserCodeCheckVisibility("RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero amount counts as empty. For example, 0 hides the
                        ' field and 12.50 shows it; outside View mode both show it.
                        If RemissionAmt = 0 Then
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

    Public ReadOnly Property RemissionAmt_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the language string.
            Dim Result As String = UserDefinedToolTip("RemissionAmt")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("RemissionAmt_ToolTip", "Enter Remission Amt")
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblBookingLine", "RemissionEvidence")>
    Public Property RemissionEvidence As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed Guid; otherwise an unset model value or a missing model
            ' yields Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.RemissionEvidence.HasValue Then
                    Return ItemModel.RemissionEvidence
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' A missing ItemModel drops the assignment without any bookkeeping.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.RemissionEvidence
                ' _Visible is notified with the value because the View-mode rule reads HasValue.
                If ChangePropertyValue(ItemModel.RemissionEvidence, value, "RemissionEvidence") Then
                    RaisePropertyChanged("RemissionEvidence")
                    RaisePropertyChanged("RemissionEvidence_Visible")
                End If
                ' The modified flags and PropertyModified run even when no change was reported.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("RemissionEvidence", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionEvidence_Label As String
        Get
            Dim Result As String = ""
            ' The user label hook wins over the language string.
            If Not UserGetLabelDsc("RemissionEvidence", Result) Then
                Result = XperiosLanguage.GetLanguageString("RemissionEvidence", "Remission Evidence")
            End If
            Return Result
        End Get
    End Property

    Public Property RemissionEvidence_IsChecked As Boolean
        Get
            Return RemissionEvidence.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = RemissionEvidence.HasValue
            ' Checking creates no evidence value; unchecking clears it through the full
            ' RemissionEvidence setter.
            If value = False Then
                RemissionEvidence = Nothing
            End If
            RaisePropertyChanged("RemissionEvidence_IsChecked")
            RaisePropertyChanged("RemissionEvidence_Visible")
            Me.PropertyModified("RemissionEvidence_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property RemissionEvidence_Visible As Boolean
        Get
            ' User Hide or Show is final; Notspecified uses the View-mode HasValue check, and
            ' anything else hides.
            Select Case UserCodeCheckVisibility("RemissionEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If RemissionEvidence.HasValue = False Then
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

    Public ReadOnly Property RemissionEvidence_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the language string.
            Dim Result As String = UserDefinedToolTip("RemissionEvidence")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("RemissionEvidence_ToolTip", "Enter Remission Evidence")
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblBookingLine", "ResourceGroup")>
    Public Property ResourceGroup As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed Guid; otherwise an unset model value or a missing model
            ' yields Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ResourceGroup.HasValue Then
                    Return ItemModel.ResourceGroup
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' A missing ItemModel drops the assignment without any bookkeeping.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.ResourceGroup
                If ChangePropertyValue(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                    RaisePropertyChanged("ResourceGroup")
                    RaisePropertyChanged("ResourceGroup_Visible")
                    ' ResourceGroup_ResourceGroupLK is notified as well, so bindings to the lookup
                    ' selection re-read after the Guid changes.
                    RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
                End If
                ' The bookkeeping runs whether or not the Guid changed.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ResourceGroup", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim Result As String = ""
            ' The user label hook wins over the language string. Its result also appears in the
            ' message caption used by ResourceGroup_IsChecked.
            If Not UserGetLabelDsc("ResourceGroup", Result) Then
                Result = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return Result
        End Get
    End Property

    Public Property ResourceGroup_IsChecked As Boolean
        Get
            Return ResourceGroup.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue As Boolean = ResourceGroup.HasValue
            ' Unlike the other Guid check boxes, checking selects a value, and that needs at least
            ' one entry in AvailableResourceGroupLK. With none, a message is shown and
            ' ResourceGroup is left untouched, so the box still reads unchecked. Otherwise the
            ' first entry is assigned to ResourceGroup_ResourceGroupLK.
            If value = False Then
                ResourceGroup = Nothing
            ElseIf AvailableResourceGroupLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ResourceGroup_Label, "No 'Resource Groups' found. Please close this form and define at least one 'Resource Group' in order to select this option")
            Else
                ' The first available entry is taken every time, even if a group was already
                ' selected.
                ResourceGroup_ResourceGroupLK = AvailableResourceGroupLK(0)
                RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
            End If
            ' These notifications and the PropertyModified call run in all three branches,
            ' including when only the message was shown.
            RaisePropertyChanged("ResourceGroup_IsChecked")
            RaisePropertyChanged("ResourceGroup_Visible")
            Me.PropertyModified("ResourceGroup_IsChecked", OldValue, True)
        End Set
    End Property

#End Region

End Class
