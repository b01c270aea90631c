' Exposes a run of nullable payment-date columns of one payment vehicle item to a bound view, each
' through the same cluster of properties. The value property reads and writes the matching field
' on ItemModel. Its setter raises change notifications for the value, its formatted text and its
' visibility, then flags the model, this item and, when attached, the parent collection as
' modified. The formatted, label and tooltip properties each try a user hook first and fall back
' to a fixed pattern or a language-table string. The checked property toggles the date between
' today and empty by going through the value setter, so all of that bookkeeping runs for it too.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class PaymentVehicleViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Attributes (Columns)"

    'Columns
    '--------------------------------

    ''' <summary>Payment Date 1 0</summary>
    Public ReadOnly Property PaymentDate10_ToolTip As String
        Get

            ' A user-defined tooltip wins when it returns text. An empty result falls through to
            ' the language table, and so does Nothing, because VB string equality treats Nothing
            ' as equal to "".
            Dim _error As String = UserDefinedToolTip("PaymentDate10")
            If _error = "" Then _error = XperiosLanguage.GetLanguageString("PaymentDate10_ToolTip", "Enter Payment Date 1 0")
            Return _error
        End Get
    End Property

    ''' <summary>
    ''' Display text for PaymentDate11. A user hook may supply the text. Otherwise the date is
    ''' rendered as a two-digit day, an abbreviated month and a two-digit year in the current UI
    ''' culture, and an empty date gives an empty string.
    ''' </summary>
    Public ReadOnly Property PaymentDate11_Formatted As String
        Get
            Dim _v As String = ""
            ' When UserGetFormattedValue returns True, whatever it placed in _v is returned
            ' untouched, even an empty string, and the built-in format is skipped.
            If Not UserGetFormattedValue("PaymentDate11", _v) Then
                If PaymentDate11.HasValue Then
                    ' Month abbreviations follow CurrentUICulture, not CurrentCulture, so the same
                    ' date reads differently per interface language. The design-mode sample shows
                    ' as 01-Jan-00 under an English UI culture.
                    _v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate11)
                End If
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' Nullable date stored in the PaymentDate11 field of ItemModel. It carries the table name
    ''' tblPaymentVehicle and the column name PaymentDate11 as VSEditor metadata.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDate11")>
    Public Property PaymentDate11() As Date?
        Get
            ' Design mode is tested before ItemModel, so a designer surface shows a fixed sample
            ' date even when no model is loaded.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' With no ItemModel the property reads as empty. That makes PaymentDate11_IsChecked
            ' False and PaymentDate11_Formatted an empty string.
            If (ItemModel Is Nothing = False) Then
                If ItemModel.PaymentDate11.HasValue = True Then Return ItemModel.PaymentDate11 Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Without an ItemModel the assignment is dropped. No event is raised and no modified
            ' flag is set.
            If (ItemModel Is Nothing = False) Then
                ' The prior value is captured before ChangePropertyValue runs, so PropertyModified
                ' can report what the field held before this assignment.
                Dim _original As Date? = ItemModel.PaymentDate11
                'DEV: If the value is changed
                If (ChangePropertyValue(ItemModel.PaymentDate11, value, "PaymentDate11") = True) Then
                    'DEV: Raise the property changed for PaymentDate11
                    Me.RaisePropertyChanged("PaymentDate11")
                    ' Dependent properties are notified together with the value because Formatted,
                    ' and Visible in Preview mode, are computed from PaymentDate11. Without these
                    ' events a bound view would keep stale text or visibility.
                    Me.RaisePropertyChanged("PaymentDate11_Formatted")
                    Me.RaisePropertyChanged("PaymentDate11_Visible")
                End If
                'DEV: Mark the model as modified
                Me.ItemModel.MarkAsModified()
                ' These flags run on every assignment made while a model is present, even when
                ' ChangePropertyValue returns False. Re-assigning the same date therefore still
                ' marks the model, this item and the attached parent collection as modified.
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Me.Modified = True
                'DEV: Raise the property modified for PaymentDate11
                Me.PropertyModified(Of Date?)("PaymentDate11", _original, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PaymentDate11. UserGetLabelDsc may supply it. Otherwise the language table is
    ''' queried with the bare column name as key, and the English text is passed as the default.
    ''' </summary>
    Public ReadOnly Property PaymentDate11_Label As String
        Get
            Dim _v As String = ""
            If Not UserGetLabelDsc("PaymentDate11", _v) Then
                _v = XperiosLanguage.GetLanguageString("PaymentDate11", "Payment Date 1 1")
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of PaymentDate11: checked means a date is present, and unchecked means the
    ''' field is empty or there is no model.
    ''' </summary>
    Public Property PaymentDate11_IsChecked As Boolean
        Get
            Return PaymentDate11.HasValue
        End Get
        Set
            ' _original is the checked state before the change. PropertyModified receives it below
            ' as the old value.
            Dim _original As Boolean = PaymentDate11.HasValue
            ' Checking sets the date to today with the time cut to midnight, and unchecking clears
            ' it. Checking a box that is already checked still overwrites an earlier stored date
            ' with today's.
            Dim _value As Date? = If(value = True, Date.Now.Date, CType(Nothing, Date?))
            ' The assignment goes through the PaymentDate11 setter, so the value notifications and
            ' modified flags come from there. This setter adds only the checkbox-specific
            ' notifications.
            Me.PaymentDate11 = _value
            Me.RaisePropertyChanged("PaymentDate11_IsChecked")
            ' Both events are raised unconditionally, including when the PaymentDate11 setter
            ' skipped the write for lack of an ItemModel.
            Me.RaisePropertyChanged("PaymentDate11_Visible")
            'DEV: Raise the property modified for PaymentDate11_IsChecked
            Me.PropertyModified(Of Boolean)("PaymentDate11_IsChecked", _original, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility of PaymentDate11 in the view. A user visibility hook decides first, and the view
    ''' mode matters only when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property PaymentDate11_Visible As Boolean
        Get
            ' Hide and Show override everything else. Any hook result other than the three named
            ' values returns False.
            Select Case UserCodeCheckVisibility("PaymentDate11")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' These modes have an empty Case body, so they leave both Select blocks
                        ' and reach the final Return True.
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Query, TortenixCoreEnums.ViewModeEnum.ReadOnly, TortenixCoreEnums.ViewModeEnum.Report
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            ' Preview shows the field only when it holds a date, so an empty
                            ' PaymentDate11 is hidden. In design mode the getter's sample date
                            ' keeps it visible.
                            If (PaymentDate11.HasValue = False) Then Return False Else Return True
                        ' View modes that are not listed also end at the final Return True.
                        Case Else
                    End Select
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Uses the same fallback as the other tooltips, keyed by PaymentDate11_ToolTip in the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property PaymentDate11_ToolTip As String
        Get

            Dim _error As String = UserDefinedToolTip("PaymentDate11")
            If _error = "" Then _error = XperiosLanguage.GetLanguageString("PaymentDate11_ToolTip", "Enter Payment Date 1 1")
            Return _error
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for PaymentDate12, built the same way as for PaymentDate11.
    ''' </summary>
    Public ReadOnly Property PaymentDate12_Formatted As String
        Get
            Dim _v As String = ""
            ' Worked trace: if the hook returns False and PaymentDate12 is empty, _v stays "" and
            ' the view shows a blank cell.
            If Not UserGetFormattedValue("PaymentDate12", _v) Then
                If PaymentDate12.HasValue Then
                    ' Reading PaymentDate12 here goes through its getter, so in design mode this
                    ' formats the fixed sample date, not model data.
                    _v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate12)
                End If
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' Backed by ItemModel.PaymentDate12. The getter returns either the stored date or Nothing, so
    ''' an empty field and a missing model look the same to callers.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDate12")>
    Public Property PaymentDate12() As Date?
        Get
            ' The sample date is returned before any model access, so design-time binding never
            ' touches ItemModel.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If (ItemModel Is Nothing = False) Then
                If ItemModel.PaymentDate12.HasValue = True Then Return ItemModel.PaymentDate12 Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Setter order: compare and write through ChangePropertyValue, notify on change, mark
            ' the model, flag the parent collection when attached, mark this item, then report the
            ' old value.
            If (ItemModel Is Nothing = False) Then
                Dim _original As Date? = ItemModel.PaymentDate12
                'DEV: If the value is changed
                If (ChangePropertyValue(ItemModel.PaymentDate12, value, "PaymentDate12") = True) Then
                    'DEV: Raise the property changed for PaymentDate12
                    Me.RaisePropertyChanged("PaymentDate12")
                    ' Only the value, Formatted and Visible are notified here.
                    ' PaymentDate12_IsChecked is notified only from its own setter.
                    Me.RaisePropertyChanged("PaymentDate12_Formatted")
                    Me.RaisePropertyChanged("PaymentDate12_Visible")
                End If
                'DEV: Mark the model as modified
                Me.ItemModel.MarkAsModified()
                ' ParentCollection is touched only when Attached is True, so a detached item flags
                ' no collection.
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Me.Modified = True
                'DEV: Raise the property modified for PaymentDate12
                Me.PropertyModified(Of Date?)("PaymentDate12", _original, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PaymentDate12. The hook result takes precedence over the language table lookup.
    ''' </summary>
    Public ReadOnly Property PaymentDate12_Label As String
        Get
            Dim _v As String = ""
            ' The second argument is the default text handed to GetLanguageString along with the
            ' column-name key.
            If Not UserGetLabelDsc("PaymentDate12", _v) Then
                _v = XperiosLanguage.GetLanguageString("PaymentDate12", "Payment Date 1 2")
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' Getter and setter mirror PaymentDate11_IsChecked, applied to PaymentDate12.
    ''' </summary>
    Public Property PaymentDate12_IsChecked As Boolean
        Get
            Return PaymentDate12.HasValue
        End Get
        Set
            Dim _original As Boolean = PaymentDate12.HasValue
            ' Worked trace: for an unchecked box with PaymentDate12 empty, setting True yields
            ' today's date and _original False. PaymentDate12, Formatted and Visible fire from the
            ' value setter before the two checkbox events here.
            Dim _value As Date? = If(value = True, Date.Now.Date, CType(Nothing, Date?))
            Me.PaymentDate12 = _value
            Me.RaisePropertyChanged("PaymentDate12_IsChecked")
            ' Visible is raised a second time here, after the value setter may already have raised
            ' it.
            Me.RaisePropertyChanged("PaymentDate12_Visible")
            'DEV: Raise the property modified for PaymentDate12_IsChecked
            Me.PropertyModified(Of Boolean)("PaymentDate12_IsChecked", _original, True)
        End Set
    End Property

    ''' <summary>
    ''' Worked trace for PaymentDate12: if the hook returns Notspecified in Edit mode, the result is
    ''' True whether or not a date is stored. With the same hook result in Preview mode and an empty
    ''' date, the result is False.
    ''' </summary>
    Public ReadOnly Property PaymentDate12_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDate12")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Query, TortenixCoreEnums.ViewModeEnum.ReadOnly, TortenixCoreEnums.ViewModeEnum.Report
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            If (PaymentDate12.HasValue = False) Then Return False Else Return True
                        Case Else
                    End Select
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for PaymentDate12.
    ''' </summary>
    Public ReadOnly Property PaymentDate12_ToolTip As String
        Get

            ' UserDefinedToolTip receives the column name, not the tooltip key, while the language
            ' fallback uses PaymentDate12_ToolTip.
            Dim _error As String = UserDefinedToolTip("PaymentDate12")
            If _error = "" Then _error = XperiosLanguage.GetLanguageString("PaymentDate12_ToolTip", "Enter Payment Date 1 2")
            Return _error
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for PaymentDate2. Both the hook key and the format pattern are identical to
    ''' those of the other payment dates.
    ''' </summary>
    Public ReadOnly Property PaymentDate2_Formatted As String
        Get
            Dim _v As String = ""
            If Not UserGetFormattedValue("PaymentDate2", _v) Then
                If PaymentDate2.HasValue Then
                    ' A stored date that carries a time of day still shows only day, month and
                    ' year, because the pattern has no time part.
                    _v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate2)
                End If
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate2 follows the same read and write rules as PaymentDate11, against
    ''' ItemModel.PaymentDate2.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDate2")>
    Public Property PaymentDate2() As Date?
        Get
            ' CDate parses the sample text at run time, so its interpretation follows VB
            ' conversion rules for the current culture.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If (ItemModel Is Nothing = False) Then
                If ItemModel.PaymentDate2.HasValue = True Then Return ItemModel.PaymentDate2 Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' A Nothing value is a valid assignment and clears the date, provided a model is
            ' present.
            If (ItemModel Is Nothing = False) Then
                ' The saved original may itself be Nothing, in which case PropertyModified reports
                ' a change from empty.
                Dim _original As Date? = ItemModel.PaymentDate2
                'DEV: If the value is changed
                If (ChangePropertyValue(ItemModel.PaymentDate2, value, "PaymentDate2") = True) Then
                    'DEV: Raise the property changed for PaymentDate2
                    Me.RaisePropertyChanged("PaymentDate2")
                    ' Formatted is raised so a bound text cell re-reads the hook or the dd-MMM-yy
                    ' rendering of the new value.
                    Me.RaisePropertyChanged("PaymentDate2_Formatted")
                    Me.RaisePropertyChanged("PaymentDate2_Visible")
                End If
                'DEV: Mark the model as modified
                Me.ItemModel.MarkAsModified()
                ' The modified state propagates upward in this order: the model record, the
                ' containing collection, then this view model.
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Me.Modified = True
                'DEV: Raise the property modified for PaymentDate2
                Me.PropertyModified(Of Date?)("PaymentDate2", _original, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PaymentDate2, resolved through UserGetLabelDsc and then the language table.
    ''' </summary>
    Public ReadOnly Property PaymentDate2_Label As String
        Get
            Dim _v As String = ""
            If Not UserGetLabelDsc("PaymentDate2", _v) Then
                _v = XperiosLanguage.GetLanguageString("PaymentDate2", "Payment Date 2")
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' Checked state for PaymentDate2. The getter reads through PaymentDate2, so it is True in
    ''' design mode.
    ''' </summary>
    Public Property PaymentDate2_IsChecked As Boolean
        Get
            Return PaymentDate2.HasValue
        End Get
        Set
            Dim _original As Boolean = PaymentDate2.HasValue
            ' CType(Nothing, Date?) gives a typed empty value, so both branches of the If operator
            ' share the nullable Date type.
            Dim _value As Date? = If(value = True, Date.Now.Date, CType(Nothing, Date?))
            ' Unchecking while a date is stored clears it through the full value setter path,
            ' including the modified flags.
            Me.PaymentDate2 = _value
            Me.RaisePropertyChanged("PaymentDate2_IsChecked")
            Me.RaisePropertyChanged("PaymentDate2_Visible")
            'DEV: Raise the property modified for PaymentDate2_IsChecked
            Me.PropertyModified(Of Boolean)("PaymentDate2_IsChecked", _original, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for PaymentDate2. In every mode except Preview, the result does not depend on
    ''' whether a date is stored.
    ''' </summary>
    Public ReadOnly Property PaymentDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDate2")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Query, TortenixCoreEnums.ViewModeEnum.ReadOnly, TortenixCoreEnums.ViewModeEnum.Report
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            ' Example: in Preview mode, a hook result of Notspecified with
                            ' PaymentDate2 holding any date gives True, and an empty PaymentDate2
                            ' gives False.
                            If (PaymentDate2.HasValue = False) Then Return False Else Return True
                        Case Else
                    End Select
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for PaymentDate2. A hook result of Nothing or "" selects the PaymentDate2_ToolTip
    ''' language entry.
    ''' </summary>
    Public ReadOnly Property PaymentDate2_ToolTip As String
        Get

            Dim _error As String = UserDefinedToolTip("PaymentDate2")
            If _error = "" Then _error = XperiosLanguage.GetLanguageString("PaymentDate2_ToolTip", "Enter Payment Date 2")
            Return _error
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for PaymentDate3, resolved through the same hook-then-pattern rule.
    ''' </summary>
    Public ReadOnly Property PaymentDate3_Formatted As String
        Get
            Dim _v As String = ""
            ' The hook is keyed by the plain column name PaymentDate3.
            If Not UserGetFormattedValue("PaymentDate3", _v) Then
                If PaymentDate3.HasValue Then
                    _v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate3)
                End If
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate3 is stored in ItemModel.PaymentDate3 and carries the VSEditor table and column
    ''' metadata.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDate3")>
    Public Property PaymentDate3() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If (ItemModel Is Nothing = False) Then
                If ItemModel.PaymentDate3.HasValue = True Then Return ItemModel.PaymentDate3 Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Assignments made before a model is attached have no effect and are not remembered.
            If (ItemModel Is Nothing = False) Then
                Dim _original As Date? = ItemModel.PaymentDate3
                'DEV: If the value is changed
                If (ChangePropertyValue(ItemModel.PaymentDate3, value, "PaymentDate3") = True) Then
                    'DEV: Raise the property changed for PaymentDate3
                    Me.RaisePropertyChanged("PaymentDate3")
                    ' Notifications fire only when ChangePropertyValue reports a change.
                    ' Re-setting the same date raises none of these three events.
                    Me.RaisePropertyChanged("PaymentDate3_Formatted")
                    Me.RaisePropertyChanged("PaymentDate3_Visible")
                End If
                'DEV: Mark the model as modified
                Me.ItemModel.MarkAsModified()
                ' Only an attached item pushes its modified state into ParentCollection.
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Me.Modified = True
                'DEV: Raise the property modified for PaymentDate3
                Me.PropertyModified(Of Date?)("PaymentDate3", _original, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PaymentDate3. The hook may replace the language-table text.
    ''' </summary>
    Public ReadOnly Property PaymentDate3_Label As String
        Get
            Dim _v As String = ""
            If Not UserGetLabelDsc("PaymentDate3", _v) Then
                _v = XperiosLanguage.GetLanguageString("PaymentDate3", "Payment Date 3")
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' Checked state for PaymentDate3, derived purely from HasValue.
    ''' </summary>
    Public Property PaymentDate3_IsChecked As Boolean
        Get
            Return PaymentDate3.HasValue
        End Get
        Set
            Dim _original As Boolean = PaymentDate3.HasValue
            ' Setting False on an already empty date still runs the value setter, which marks the
            ' model modified when one exists.
            Dim _value As Date? = If(value = True, Date.Now.Date, CType(Nothing, Date?))
            Me.PaymentDate3 = _value
            Me.RaisePropertyChanged("PaymentDate3_IsChecked")
            Me.RaisePropertyChanged("PaymentDate3_Visible")
            'DEV: Raise the property modified for PaymentDate3_IsChecked
            Me.PropertyModified(Of Boolean)("PaymentDate3_IsChecked", _original, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for PaymentDate3. The hook results Hide and Show apply in every view mode,
    ''' including Preview.
    ''' </summary>
    Public ReadOnly Property PaymentDate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDate3")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Query, TortenixCoreEnums.ViewModeEnum.ReadOnly, TortenixCoreEnums.ViewModeEnum.Report
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            ' Only Preview inspects the stored date. Query, Report and ReadOnly
                            ' show the field even when it is empty.
                            If (PaymentDate3.HasValue = False) Then Return False Else Return True
                        Case Else
                    End Select
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for PaymentDate3, with a user override first and the language table second.
    ''' </summary>
    Public ReadOnly Property PaymentDate3_ToolTip As String
        Get

            Dim _error As String = UserDefinedToolTip("PaymentDate3")
            If _error = "" Then _error = XperiosLanguage.GetLanguageString("PaymentDate3_ToolTip", "Enter Payment Date 3")
            Return _error
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for PaymentDate4. An empty date with no hook text yields "".
    ''' </summary>
    Public ReadOnly Property PaymentDate4_Formatted As String
        Get
            Dim _v As String = ""
            If Not UserGetFormattedValue("PaymentDate4", _v) Then
                If PaymentDate4.HasValue Then
                    ' The nullable date is passed boxed to String.Format, where the pattern
                    ' applies to its Date value.
                    _v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate4)
                End If
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate4 is backed by ItemModel.PaymentDate4 and follows the same getter and setter
    ''' rules as the other dates.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDate4")>
    Public Property PaymentDate4() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If (ItemModel Is Nothing = False) Then
                If ItemModel.PaymentDate4.HasValue = True Then Return ItemModel.PaymentDate4 Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' The write, notifications and modified flags all happen inside this model check.
            If (ItemModel Is Nothing = False) Then
                Dim _original As Date? = ItemModel.PaymentDate4
                'DEV: If the value is changed
                If (ChangePropertyValue(ItemModel.PaymentDate4, value, "PaymentDate4") = True) Then
                    'DEV: Raise the property changed for PaymentDate4
                    Me.RaisePropertyChanged("PaymentDate4")
                    ' Visible is notified because Preview-mode visibility depends on whether
                    ' PaymentDate4 has a value.
                    Me.RaisePropertyChanged("PaymentDate4_Formatted")
                    Me.RaisePropertyChanged("PaymentDate4_Visible")
                End If
                'DEV: Mark the model as modified
                Me.ItemModel.MarkAsModified()
                ' This flag is raised on the parent collection object itself, not on the item's
                ' model.
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Me.Modified = True
                'DEV: Raise the property modified for PaymentDate4
                Me.PropertyModified(Of Date?)("PaymentDate4", _original, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PaymentDate4.
    ''' </summary>
    Public ReadOnly Property PaymentDate4_Label As String
        Get
            Dim _v As String = ""
            If Not UserGetLabelDsc("PaymentDate4", _v) Then
                _v = XperiosLanguage.GetLanguageString("PaymentDate4", "Payment Date 4")
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' Checked state for PaymentDate4.
    ''' </summary>
    Public Property PaymentDate4_IsChecked As Boolean
        Get
            Return PaymentDate4.HasValue
        End Get
        Set
            Dim _original As Boolean = PaymentDate4.HasValue
            ' Today is read from the local clock through Date.Now, so the stored date follows the
            ' machine's time zone.
            Dim _value As Date? = If(value = True, Date.Now.Date, CType(Nothing, Date?))
            Me.PaymentDate4 = _value
            Me.RaisePropertyChanged("PaymentDate4_IsChecked")
            Me.RaisePropertyChanged("PaymentDate4_Visible")
            'DEV: Raise the property modified for PaymentDate4_IsChecked
            Me.PropertyModified(Of Boolean)("PaymentDate4_IsChecked", _original, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for PaymentDate4, decided by the hook first and by the view mode second.
    ''' </summary>
    Public ReadOnly Property PaymentDate4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDate4")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Query, TortenixCoreEnums.ViewModeEnum.ReadOnly, TortenixCoreEnums.ViewModeEnum.Report
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            ' An empty PaymentDate4 is hidden in Preview only when the hook
                            ' returns Notspecified.
                            If (PaymentDate4.HasValue = False) Then Return False Else Return True
                        Case Else
                    End Select
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for PaymentDate4, with the language key PaymentDate4_ToolTip.
    ''' </summary>
    Public ReadOnly Property PaymentDate4_ToolTip As String
        Get

            Dim _error As String = UserDefinedToolTip("PaymentDate4")
            If _error = "" Then _error = XperiosLanguage.GetLanguageString("PaymentDate4_ToolTip", "Enter Payment Date 4")
            Return _error
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for PaymentDate5, computed on every read with no caching, so it reflects the
    ''' current culture at read time.
    ''' </summary>
    Public ReadOnly Property PaymentDate5_Formatted As String
        Get
            Dim _v As String = ""
            If Not UserGetFormattedValue("PaymentDate5", _v) Then
                If PaymentDate5.HasValue Then
                    _v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate5)
                End If
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate5 reads from and writes to ItemModel.PaymentDate5.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDate5")>
    Public Property PaymentDate5() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If (ItemModel Is Nothing = False) Then
                If ItemModel.PaymentDate5.HasValue = True Then Return ItemModel.PaymentDate5 Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' The same ItemModel null guard as the getter applies, but here it skips the write
            ' instead of returning Nothing.
            If (ItemModel Is Nothing = False) Then
                Dim _original As Date? = ItemModel.PaymentDate5
                'DEV: If the value is changed
                If (ChangePropertyValue(ItemModel.PaymentDate5, value, "PaymentDate5") = True) Then
                    'DEV: Raise the property changed for PaymentDate5
                    Me.RaisePropertyChanged("PaymentDate5")
                    ' Listeners re-query Formatted and Visible after the value event, in the order
                    ' raised here.
                    Me.RaisePropertyChanged("PaymentDate5_Formatted")
                    Me.RaisePropertyChanged("PaymentDate5_Visible")
                End If
                'DEV: Mark the model as modified
                Me.ItemModel.MarkAsModified()
                ' Attached decides whether the containing collection learns of this edit.
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Me.Modified = True
                'DEV: Raise the property modified for PaymentDate5
                Me.PropertyModified(Of Date?)("PaymentDate5", _original, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PaymentDate5.
    ''' </summary>
    Public ReadOnly Property PaymentDate5_Label As String
        Get
            Dim _v As String = ""
            If Not UserGetLabelDsc("PaymentDate5", _v) Then
                _v = XperiosLanguage.GetLanguageString("PaymentDate5", "Payment Date 5")
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' Checked state for PaymentDate5.
    ''' </summary>
    Public Property PaymentDate5_IsChecked As Boolean
        Get
            Return PaymentDate5.HasValue
        End Get
        Set
            Dim _original As Boolean = PaymentDate5.HasValue
            Dim _value As Date? = If(value = True, Date.Now.Date, CType(Nothing, Date?))
            ' PaymentDate5 notifications fire from inside this call, before the checkbox events
            ' below.
            Me.PaymentDate5 = _value
            Me.RaisePropertyChanged("PaymentDate5_IsChecked")
            Me.RaisePropertyChanged("PaymentDate5_Visible")
            'DEV: Raise the property modified for PaymentDate5_IsChecked
            Me.PropertyModified(Of Boolean)("PaymentDate5_IsChecked", _original, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for PaymentDate5.
    ''' </summary>
    Public ReadOnly Property PaymentDate5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDate5")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Query, TortenixCoreEnums.ViewModeEnum.ReadOnly, TortenixCoreEnums.ViewModeEnum.Report
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            ' In Preview, visibility tracks PaymentDate5.HasValue, so clearing the
                            ' date hides the field once Visible is re-read.
                            If (PaymentDate5.HasValue = False) Then Return False Else Return True
                        Case Else
                    End Select
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for PaymentDate5.
    ''' </summary>
    Public ReadOnly Property PaymentDate5_ToolTip As String
        Get

            Dim _error As String = UserDefinedToolTip("PaymentDate5")
            If _error = "" Then _error = XperiosLanguage.GetLanguageString("PaymentDate5_ToolTip", "Enter Payment Date 5")
            Return _error
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for PaymentDate6.
    ''' </summary>
    Public ReadOnly Property PaymentDate6_Formatted As String
        Get
            Dim _v As String = ""
            ' Returning True from the hook lets custom text replace the dd-MMM-yy rendering, even
            ' for an empty date.
            If Not UserGetFormattedValue("PaymentDate6", _v) Then
                If PaymentDate6.HasValue Then
                    _v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate6)
                End If
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate6 is backed by ItemModel.PaymentDate6.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDate6")>
    Public Property PaymentDate6() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If (ItemModel Is Nothing = False) Then
                If ItemModel.PaymentDate6.HasValue = True Then Return ItemModel.PaymentDate6 Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' The write happens only when an ItemModel exists.
            If (ItemModel Is Nothing = False) Then
                Dim _original As Date? = ItemModel.PaymentDate6
                'DEV: If the value is changed
                If (ChangePropertyValue(ItemModel.PaymentDate6, value, "PaymentDate6") = True) Then
                    'DEV: Raise the property changed for PaymentDate6
                    Me.RaisePropertyChanged("PaymentDate6")
                    ' Formatted and Visible are raised only when the stored value actually
                    ' changed.
                    Me.RaisePropertyChanged("PaymentDate6_Formatted")
                    Me.RaisePropertyChanged("PaymentDate6_Visible")
                End If
                'DEV: Mark the model as modified
                Me.ItemModel.MarkAsModified()
                ' The collection flag is set only for attached items, while the item and model
                ' flags are always set here.
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Me.Modified = True
                'DEV: Raise the property modified for PaymentDate6
                Me.PropertyModified(Of Date?)("PaymentDate6", _original, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PaymentDate6.
    ''' </summary>
    Public ReadOnly Property PaymentDate6_Label As String
        Get
            Dim _v As String = ""
            If Not UserGetLabelDsc("PaymentDate6", _v) Then
                _v = XperiosLanguage.GetLanguageString("PaymentDate6", "Payment Date 6")
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' Checked state for PaymentDate6.
    ''' </summary>
    Public Property PaymentDate6_IsChecked As Boolean
        Get
            Return PaymentDate6.HasValue
        End Get
        Set
            Dim _original As Boolean = PaymentDate6.HasValue
            ' True maps to today's date at midnight, and False maps to an empty date.
            Dim _value As Date? = If(value = True, Date.Now.Date, CType(Nothing, Date?))
            Me.PaymentDate6 = _value
            Me.RaisePropertyChanged("PaymentDate6_IsChecked")
            Me.RaisePropertyChanged("PaymentDate6_Visible")
            'DEV: Raise the property modified for PaymentDate6_IsChecked
            Me.PropertyModified(Of Boolean)("PaymentDate6_IsChecked", _original, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for PaymentDate6.
    ''' </summary>
    Public ReadOnly Property PaymentDate6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDate6")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Query, TortenixCoreEnums.ViewModeEnum.ReadOnly, TortenixCoreEnums.ViewModeEnum.Report
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            ' Preview hides an empty PaymentDate6, and every other branch that
                            ' reaches the end returns True.
                            If (PaymentDate6.HasValue = False) Then Return False Else Return True
                        Case Else
                    End Select
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for PaymentDate6.
    ''' </summary>
    Public ReadOnly Property PaymentDate6_ToolTip As String
        Get

            Dim _error As String = UserDefinedToolTip("PaymentDate6")
            If _error = "" Then _error = XperiosLanguage.GetLanguageString("PaymentDate6_ToolTip", "Enter Payment Date 6")
            Return _error
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for PaymentDate7, following the same hook-then-pattern rule.
    ''' </summary>
    Public ReadOnly Property PaymentDate7_Formatted As String
        Get
            Dim _v As String = ""
            If Not UserGetFormattedValue("PaymentDate7", _v) Then
                If PaymentDate7.HasValue Then
                    ' The rendering uses the culture of the calling thread, so a call from a
                    ' background thread formats with that thread's UI culture.
                    _v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate7)
                End If
            End If
            Return _v
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate7 is backed by ItemModel.PaymentDate7 and is the last date column handled here.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "PaymentDate7")>
    Public Property PaymentDate7() As Date?
        Get
            ' This returns the design-time sample first, then the model value or Nothing.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If (ItemModel Is Nothing = False) Then
                If ItemModel.PaymentDate7.HasValue = True Then Return ItemModel.PaymentDate7 Else Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' With no model, assigning PaymentDate7 leaves every flag and event untouched.
            If (ItemModel Is Nothing = False) Then
                Dim _original As Date? = ItemModel.PaymentDate7
                'DEV: If the value is changed
                If (ChangePropertyValue(ItemModel.PaymentDate7, value, "PaymentDate7") = True) Then
                    'DEV: Raise the property changed for PaymentDate7
                    Me.RaisePropertyChanged("PaymentDate7")
                    ' These notifications keep Formatted and Visible in step with PaymentDate7.
                    Me.RaisePropertyChanged("PaymentDate7_Formatted")
                    Me.RaisePropertyChanged("PaymentDate7_Visible")
                End If
                'DEV: Mark the model as modified
                Me.ItemModel.MarkAsModified()
                ' An attached item flags its parent collection, so edits to PaymentDate7 also mark
                ' that collection as modified.
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Me.Modified = True
                'DEV: Raise the property modified for PaymentDate7
                Me.PropertyModified(Of Date?)("PaymentDate7", _original, True)
            End If
        End Set
    End Property

#End Region 'Attributes 

End Class 'PaymentVehicleViewModel
