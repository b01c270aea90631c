' Exposes a booking line's numbered payment-date fields to a bound UI, each as a nullable date
' stored on ItemModel with companion properties for display text, label, tooltip, a checkbox view
' and visibility. Writes go through ChangePropertyValue, raise notifications for the value and its
' derived companions, then flag the model, this item and (when attached) the parent collection as
' modified before reporting the old value to PropertyModified. Each companion first asks a User
' hook (label, format, tooltip, visibility) and falls back to a language string or built-in rule
' only when the hook supplies nothing. The checkbox property writes through the date property, so
' a toggle follows the same setter path.
Imports System.Data.SqlTypes
Imports System.Threading
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class BookingLineViewModel

    ''' <summary>
    ''' The VSEditor attribute ties this property to the PaymentDate10 column of tblBookingLine; the
    ''' getter reads ItemModel and the setter is the single write path that the IsChecked companion
    ''' also uses.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDate10")>
    Public Property PaymentDate10 As Date?
        Get
            ' In design mode a fixed date is returned so bound controls have something to render
            ' without a loaded model; a consequence is that PaymentDate10_IsChecked and the
            ' ViewMode 0 visibility rule both see a value there.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' With no ItemModel, or with the field empty, the getter falls through to Nothing, so
            ' callers must always test HasValue.
            If ItemModel IsNot Nothing Then
                If ItemModel.PaymentDate10.HasValue Then Return ItemModel.PaymentDate10
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' When ItemModel is Nothing the whole assignment is dropped: no value is stored, no
            ' notifications fire and no modified flags are set.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs so that PropertyModified below receives
                ' the value as it was prior to this assignment.
                Dim _OldValue = ItemModel.PaymentDate10
                ' cp is True only when ChangePropertyValue reports a change, and only then are
                ' notifications raised, so re-assigning the current value does not refresh
                ' bindings.
                Dim cp As Boolean = ChangePropertyValue(ItemModel.PaymentDate10, value, "PaymentDate10")
                If cp = True Then
                    RaisePropertyChanged("PaymentDate10")
                    ' The formatted text and the visibility both derive from the date, so bindings
                    ' on them must be told to re-read even though they have no setters.
                    RaisePropertyChanged("PaymentDate10_Formatted")
                    RaisePropertyChanged("PaymentDate10_Visible")
                End If
                ' These flags are set whether or not cp was True, so assigning an unchanged value
                ' still leaves the model, this item and the collection marked as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while this item is attached, so a detached line
                ' never dereferences it.
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Modified = True
                ' Called on every assignment with the pre-change value and True, after the model
                ' already holds the new one.
                PropertyModified(Of Date?)("PaymentDate10", _OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentDate10_Label As String
        Get
            Dim _Desc As String = ""
            ' UserGetLabelDsc gets first say; when it returns True the text it leaves in _Desc is
            ' used as is, even if that text is empty.
            If UserGetLabelDsc("PaymentDate10", _Desc) = False Then
                ' The fallback looks the property name up as a language key, with the English
                ' caption as the default when no translation exists.
                _Desc = XperiosLanguage.GetLanguageString("PaymentDate10", "Payment Date 1 0")
            End If
            Return _Desc
        End Get
    End Property

    Public Property PaymentDate10_IsChecked As Boolean
        Get
            ' Mirrors whether a date is present, so a checkbox bound here is ticked exactly when
            ' PaymentDate10 has a value.
            Return PaymentDate10.HasValue
        End Get
        Set(value As Boolean)
            ' Taken before the assignment so the Boolean reported to PropertyModified is the state
            ' prior to the toggle.
            Dim _oldvalue As Boolean = PaymentDate10.HasValue
            ' Ticking stores today's date with the time part stripped, replacing any date already
            ' present; unticking clears it. Because this goes through the PaymentDate10 setter,
            ' the model and collection are flagged as modified here too.
            PaymentDate10 = If((value = True), Date.Now.Date, CType(Nothing, Date?))
            ' Raised unconditionally, unlike the date setter's notifications, so the checkbox and
            ' visibility refresh even when the date did not change.
            RaisePropertyChanged("PaymentDate10_IsChecked")
            RaisePropertyChanged("PaymentDate10_Visible")
            ' A single toggle therefore yields two PropertyModified calls: one from the date
            ' setter with the old date and this one with the old Boolean.
            PropertyModified(Of Boolean)("PaymentDate10_IsChecked", _oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate10_Visible As Boolean
        Get
            ' Visibility is decided by UserCodeCheckVisibility first; only when it returns
            ' Notspecified does the built-in rule apply.
            Select Case UserCodeCheckVisibility("PaymentDate10")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With ViewMode 0 an empty date hides the field and a filled one shows it; any
                    ' other ViewMode shows it regardless. For example, Notspecified with ViewMode
                    ' 0 and no date gives False, while the same case with ViewMode 1 gives True.
                    If ViewMode = 0 Then
                        If PaymentDate10.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value other than the three handled cases, which
            ' hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentDate10_ToolTip As String
        Get
            ' UserDefinedToolTip overrides the default text; VB string equality treats Nothing as
            ' equal to "", so a hook returning Nothing also falls back.
            Dim ToolTip As String = UserDefinedToolTip("PaymentDate10")
            ' The fallback key is the property name with a _ToolTip suffix, and its English
            ' default is the one passed here.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PaymentDate10_ToolTip", "Enter Payment Date 1 0")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for PaymentDate11; an empty date yields "" rather than Nothing, so bound text
    ''' controls show blank.
    ''' </summary>
    Public ReadOnly Property PaymentDate11_Formatted As String
        Get
            Dim _Ret As String = ""
            ' UserGetFormattedValue can supply the whole text; when it returns True the built-in
            ' format is skipped even for an empty date.
            If UserGetFormattedValue("PaymentDate11", _Ret) = False Then
                ' dd-MMM-yy gives a two-digit day, the month's abbreviated name in the current UI
                ' culture and a two-digit year; day 7 of a month, for instance, renders as "07".
                If PaymentDate11.HasValue Then _Ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate11)
            End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' Same read and write path as PaymentDate10, bound to the PaymentDate11 column; the
    ''' notifications raised in its setter are what refresh PaymentDate11_Formatted above.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDate11")>
    Public Property PaymentDate11 As Date?
        Get
            ' The design-mode date also feeds PaymentDate11_Formatted, so the designer shows
            ' formatted text instead of a blank.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PaymentDate11.HasValue Then Return ItemModel.PaymentDate11
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' Assignments made before ItemModel is set are lost rather than buffered.
            If ItemModel IsNot Nothing Then
                Dim _OldValue = ItemModel.PaymentDate11
                ' The old value is read into _OldValue one line earlier because after this call
                ' ItemModel may already hold the new date.
                Dim cp As Boolean = ChangePropertyValue(ItemModel.PaymentDate11, value, "PaymentDate11")
                If cp = True Then
                    RaisePropertyChanged("PaymentDate11")
                    RaisePropertyChanged("PaymentDate11_Formatted")
                    RaisePropertyChanged("PaymentDate11_Visible")
                End If
                ' Runs on every assignment that reaches this point, even one that changed nothing.
                ItemModel.MarkAsModified()
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("PaymentDate11", _OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentDate11_Label As String
        Get
            Dim _Desc As String = ""
            ' The label hook is keyed by the property name, so one hook implementation can serve
            ' every payment date.
            If UserGetLabelDsc("PaymentDate11", _Desc) = False Then
                _Desc = XperiosLanguage.GetLanguageString("PaymentDate11", "Payment Date 1 1")
            End If
            Return _Desc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view over PaymentDate11; it holds no state of its own and is derived entirely from
    ''' the date.
    ''' </summary>
    Public Property PaymentDate11_IsChecked As Boolean
        Get
            Return PaymentDate11.HasValue
        End Get
        Set(value As Boolean)
            Dim _oldvalue As Boolean = PaymentDate11.HasValue
            ' Ticking an already ticked box still overwrites the stored date with today's date.
            PaymentDate11 = If((value = True), Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("PaymentDate11_IsChecked")
            RaisePropertyChanged("PaymentDate11_Visible")
            PropertyModified(Of Boolean)("PaymentDate11_IsChecked", _oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate11_Visible As Boolean
        Get
            ' The per-field visibility hook result is re-evaluated on each read, so any state the
            ' hook depends on is picked up when bindings refresh.
            Select Case UserCodeCheckVisibility("PaymentDate11")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 the field follows whether a date is set; the date setter
                    ' raises PaymentDate11_Visible on change so this result stays current.
                    If ViewMode = 0 Then
                        If PaymentDate11.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Default for hook results outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentDate11_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentDate11")
            ' An empty or Nothing override falls back to the language string for
            ' PaymentDate11_ToolTip.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PaymentDate11_ToolTip", "Enter Payment Date 1 1")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Only the date's presence and the culture affect this text; the time part is never shown by
    ''' this format.
    ''' </summary>
    Public ReadOnly Property PaymentDate12_Formatted As String
        Get
            Dim _Ret As String = ""
            If UserGetFormattedValue("PaymentDate12", _Ret) = False Then
                ' String.Format with CurrentUICulture means the month abbreviation follows the
                ' thread's UI language, not a fixed language.
                If PaymentDate12.HasValue Then _Ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate12)
            End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate12 uses the same pattern; the name string passed to ChangePropertyValue and each
    ''' notification must match the property name exactly for bindings to refresh.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDate12")>
    Public Property PaymentDate12 As Date?
        Get
            ' The design-mode branch runs before ItemModel is examined, so it applies even when a
            ' model is present.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PaymentDate12.HasValue Then Return ItemModel.PaymentDate12
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' The remaining steps run in order: store, notify, flag as modified, then report;
            ' PropertyModified therefore observes the flags already set.
            If ItemModel IsNot Nothing Then
                Dim _OldValue = ItemModel.PaymentDate12
                Dim cp As Boolean = ChangePropertyValue(ItemModel.PaymentDate12, value, "PaymentDate12")
                If cp = True Then
                    RaisePropertyChanged("PaymentDate12")
                    RaisePropertyChanged("PaymentDate12_Formatted")
                    RaisePropertyChanged("PaymentDate12_Visible")
                End If
                ItemModel.MarkAsModified()
                ' Attached gates only the collection flag; this item and the model are flagged
                ' either way.
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("PaymentDate12", _OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentDate12_Label As String
        Get
            Dim _Desc As String = ""
            ' A False result leaves _Desc unused and the language lookup supplies the label.
            If UserGetLabelDsc("PaymentDate12", _Desc) = False Then
                _Desc = XperiosLanguage.GetLanguageString("PaymentDate12", "Payment Date 1 2")
            End If
            Return _Desc
        End Get
    End Property

    ''' <summary>
    ''' Any two-way binding to this property makes PaymentDate12 nullable from a checkbox alone.
    ''' </summary>
    Public Property PaymentDate12_IsChecked As Boolean
        Get
            Return PaymentDate12.HasValue
        End Get
        Set(value As Boolean)
            Dim _oldvalue As Boolean = PaymentDate12.HasValue
            ' Date.Now.Date uses the local clock at midnight; CType(Nothing, Date?) is needed so
            ' both branches of If share the nullable type.
            PaymentDate12 = If((value = True), Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("PaymentDate12_IsChecked")
            RaisePropertyChanged("PaymentDate12_Visible")
            PropertyModified(Of Boolean)("PaymentDate12_IsChecked", _oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate12_Visible As Boolean
        Get
            ' Hide and Show from the hook win outright, whatever ViewMode or the stored date are.
            Select Case UserCodeCheckVisibility("PaymentDate12")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is compared with 0 only; every other value takes the always-visible
                    ' branch.
                    If ViewMode = 0 Then
                        If PaymentDate12.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentDate12_ToolTip As String
        Get
            ' The override is fetched on each read, with no caching between calls.
            Dim ToolTip As String = UserDefinedToolTip("PaymentDate12")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PaymentDate12_ToolTip", "Enter Payment Date 1 2")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for PaymentDate2; the format hook is checked before the date, so it can
    ''' supply text even when no date is set.
    ''' </summary>
    Public ReadOnly Property PaymentDate2_Formatted As String
        Get
            Dim _Ret As String = ""
            If UserGetFormattedValue("PaymentDate2", _Ret) = False Then
                If PaymentDate2.HasValue Then _Ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate2)
            End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate2 follows the same pattern as PaymentDate10, mapped to its own column of
    ''' tblBookingLine.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDate2")>
    Public Property PaymentDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Returns the stored nullable date unchanged when present; otherwise Nothing.
            If ItemModel IsNot Nothing Then
                If ItemModel.PaymentDate2.HasValue Then Return ItemModel.PaymentDate2
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' Writes are only possible through ItemModel; this property keeps no backing field of
            ' its own.
            If ItemModel IsNot Nothing Then
                Dim _OldValue = ItemModel.PaymentDate2
                Dim cp As Boolean = ChangePropertyValue(ItemModel.PaymentDate2, value, "PaymentDate2")
                ' Only a reported change triggers the three notifications; PaymentDate2_Formatted
                ' and PaymentDate2_Visible are recomputed by the UI when it re-reads them.
                If cp = True Then
                    RaisePropertyChanged("PaymentDate2")
                    RaisePropertyChanged("PaymentDate2_Formatted")
                    RaisePropertyChanged("PaymentDate2_Visible")
                End If
                ' The dirty marking here happens even when ChangePropertyValue reports no change.
                ItemModel.MarkAsModified()
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Modified = True
                ' The old value passed is the model's value read before the change, not the one
                ' returned by the getter, so design mode does not affect it.
                PropertyModified(Of Date?)("PaymentDate2", _OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentDate2_Label As String
        Get
            Dim _Desc As String = ""
            ' The caption hook overrides the localised label only when it returns True.
            If UserGetLabelDsc("PaymentDate2", _Desc) = False Then
                _Desc = XperiosLanguage.GetLanguageString("PaymentDate2", "Payment Date 2")
            End If
            Return _Desc
        End Get
    End Property

    Public Property PaymentDate2_IsChecked As Boolean
        Get
            Return PaymentDate2.HasValue
        End Get
        Set(value As Boolean)
            ' Read through the getter, so in design mode the old state is always True.
            Dim _oldvalue As Boolean = PaymentDate2.HasValue
            ' Setting this to False on an empty date still calls the date setter and flags the
            ' item as modified.
            PaymentDate2 = If((value = True), Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("PaymentDate2_IsChecked")
            RaisePropertyChanged("PaymentDate2_Visible")
            PropertyModified(Of Boolean)("PaymentDate2_IsChecked", _oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate2_Visible As Boolean
        Get
            ' The hook's answer is taken as is; Notspecified delegates to the ViewMode rule below.
            Select Case UserCodeCheckVisibility("PaymentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Non-zero view modes always show the field so it can be filled in; mode 0
                    ' shows it only when a date exists.
                    If ViewMode = 0 Then
                        If PaymentDate2.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any unhandled hook value results in hidden.
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentDate2_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentDate2")
            ' The language key is the property name plus _ToolTip, matching the convention of the
            ' other fields.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PaymentDate2_ToolTip", "Enter Payment Date 2")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Formatted display for PaymentDate3, built the same way as the other payment dates.
    ''' </summary>
    Public ReadOnly Property PaymentDate3_Formatted As String
        Get
            Dim _Ret As String = ""
            If UserGetFormattedValue("PaymentDate3", _Ret) = False Then
                ' Nothing is formatted when the date is empty, leaving _Ret as "".
                If PaymentDate3.HasValue Then _Ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate3)
            End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate3 mirrors PaymentDate10; the attribute names the tblBookingLine column it edits.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDate3")>
    Public Property PaymentDate3 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PaymentDate3.HasValue Then Return ItemModel.PaymentDate3
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' No model means the write is silently ignored.
            If ItemModel IsNot Nothing Then
                Dim _OldValue = ItemModel.PaymentDate3
                ' ChangePropertyValue decides whether the value really changed, and the
                ' notifications depend on its result.
                Dim cp As Boolean = ChangePropertyValue(ItemModel.PaymentDate3, value, "PaymentDate3")
                If cp = True Then
                    RaisePropertyChanged("PaymentDate3")
                    RaisePropertyChanged("PaymentDate3_Formatted")
                    RaisePropertyChanged("PaymentDate3_Visible")
                End If
                ' Flags are raised unconditionally, so the parent collection reports modifications
                ' even for no-op writes while attached.
                ItemModel.MarkAsModified()
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("PaymentDate3", _OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentDate3_Label As String
        Get
            Dim _Desc As String = ""
            ' A hook returning True with an empty string yields an empty label.
            If UserGetLabelDsc("PaymentDate3", _Desc) = False Then
                _Desc = XperiosLanguage.GetLanguageString("PaymentDate3", "Payment Date 3")
            End If
            Return _Desc
        End Get
    End Property

    Public Property PaymentDate3_IsChecked As Boolean
        Get
            Return PaymentDate3.HasValue
        End Get
        Set(value As Boolean)
            ' Captured prior to the assignment so the PropertyModified report compares the state
            ' before and after the toggle.
            Dim _oldvalue As Boolean = PaymentDate3.HasValue
            ' Checking the box replaces any existing date with today's date; unchecking removes
            ' it.
            PaymentDate3 = If((value = True), Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("PaymentDate3_IsChecked")
            RaisePropertyChanged("PaymentDate3_Visible")
            PropertyModified(Of Boolean)("PaymentDate3_IsChecked", _oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate3_Visible As Boolean
        Get
            ' The hook is checked on every read of the visibility.
            Select Case UserCodeCheckVisibility("PaymentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 an empty PaymentDate3 is hidden, so the checkbox and
                    ' visibility notifications make the field reappear once a date is set.
                    If ViewMode = 0 Then
                        If PaymentDate3.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentDate3_ToolTip As String
        Get
            ' Overrides are taken from UserDefinedToolTip when they are non-empty.
            Dim ToolTip As String = UserDefinedToolTip("PaymentDate3")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PaymentDate3_ToolTip", "Enter Payment Date 3")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate4 display text; the hook can override both present and empty dates.
    ''' </summary>
    Public ReadOnly Property PaymentDate4_Formatted As String
        Get
            Dim _Ret As String = ""
            If UserGetFormattedValue("PaymentDate4", _Ret) = False Then
                ' The culture argument ensures the month abbreviation is localised consistently
                ' with the rest of the UI.
                If PaymentDate4.HasValue Then _Ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate4)
            End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate4 follows the shared read and write pattern, bound to its own column.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDate4")>
    Public Property PaymentDate4 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PaymentDate4.HasValue Then Return ItemModel.PaymentDate4
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' Without ItemModel the assignment is dropped with no notification.
            If ItemModel IsNot Nothing Then
                Dim _OldValue = ItemModel.PaymentDate4
                Dim cp As Boolean = ChangePropertyValue(ItemModel.PaymentDate4, value, "PaymentDate4")
                If cp = True Then
                    RaisePropertyChanged("PaymentDate4")
                    RaisePropertyChanged("PaymentDate4_Formatted")
                    RaisePropertyChanged("PaymentDate4_Visible")
                End If
                ' The modified marking reaches the parent collection only when Attached is True.
                ItemModel.MarkAsModified()
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified receives the model's old nullable date, which may be Nothing.
                PropertyModified(Of Date?)("PaymentDate4", _OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentDate4_Label As String
        Get
            Dim _Desc As String = ""
            ' The label hook's output is used verbatim when it returns True.
            If UserGetLabelDsc("PaymentDate4", _Desc) = False Then
                _Desc = XperiosLanguage.GetLanguageString("PaymentDate4", "Payment Date 4")
            End If
            Return _Desc
        End Get
    End Property

    Public Property PaymentDate4_IsChecked As Boolean
        Get
            Return PaymentDate4.HasValue
        End Get
        Set(value As Boolean)
            Dim _oldvalue As Boolean = PaymentDate4.HasValue
            ' Routes through PaymentDate4's setter, so the change is stored and reported there
            ' first, before the checkbox notifications below.
            PaymentDate4 = If((value = True), Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("PaymentDate4_IsChecked")
            RaisePropertyChanged("PaymentDate4_Visible")
            PropertyModified(Of Boolean)("PaymentDate4_IsChecked", _oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate4_Visible As Boolean
        Get
            ' Hide or Show from the hook decides at once; otherwise the ViewMode rule applies.
            Select Case UserCodeCheckVisibility("PaymentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode 0 hides an empty date and shows a filled one; other modes always
                    ' show.
                    If ViewMode = 0 Then
                        If PaymentDate4.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentDate4_ToolTip As String
        Get
            ' Falls back to the localised default when the hook returns empty or Nothing.
            Dim ToolTip As String = UserDefinedToolTip("PaymentDate4")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PaymentDate4_ToolTip", "Enter Payment Date 4")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate5 display text, formatted with the current UI culture.
    ''' </summary>
    Public ReadOnly Property PaymentDate5_Formatted As String
        Get
            Dim _Ret As String = ""
            If UserGetFormattedValue("PaymentDate5", _Ret) = False Then
                If PaymentDate5.HasValue Then _Ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate5)
            End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate5 follows the common pattern shared by the payment-date properties.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDate5")>
    Public Property PaymentDate5 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PaymentDate5.HasValue Then Return ItemModel.PaymentDate5
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' Writes are accepted only when ItemModel exists.
            If ItemModel IsNot Nothing Then
                Dim _OldValue = ItemModel.PaymentDate5
                Dim cp As Boolean = ChangePropertyValue(ItemModel.PaymentDate5, value, "PaymentDate5")
                If cp = True Then
                    RaisePropertyChanged("PaymentDate5")
                    RaisePropertyChanged("PaymentDate5_Formatted")
                    RaisePropertyChanged("PaymentDate5_Visible")
                End If
                ' Every write that reaches here marks the model and item as modified, changed or
                ' not.
                ItemModel.MarkAsModified()
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("PaymentDate5", _OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentDate5_Label As String
        Get
            Dim _Desc As String = ""
            ' Localised fallback keyed on the property name.
            If UserGetLabelDsc("PaymentDate5", _Desc) = False Then
                _Desc = XperiosLanguage.GetLanguageString("PaymentDate5", "Payment Date 5")
            End If
            Return _Desc
        End Get
    End Property

    Public Property PaymentDate5_IsChecked As Boolean
        Get
            Return PaymentDate5.HasValue
        End Get
        Set(value As Boolean)
            Dim _oldvalue As Boolean = PaymentDate5.HasValue
            ' Toggling forces a write through PaymentDate5; ticking sets today's date and
            ' unticking clears it.
            PaymentDate5 = If((value = True), Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("PaymentDate5_IsChecked")
            RaisePropertyChanged("PaymentDate5_Visible")
            PropertyModified(Of Boolean)("PaymentDate5_IsChecked", _oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDate5_Visible As Boolean
        Get
            ' Visibility defers to the hook first, then to the ViewMode rule.
            Select Case UserCodeCheckVisibility("PaymentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With ViewMode 0 the field is shown only when a date is present.
                    If ViewMode = 0 Then
                        If PaymentDate5.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentDate5_ToolTip As String
        Get
            ' A blank override falls back to the default tooltip text.
            Dim ToolTip As String = UserDefinedToolTip("PaymentDate5")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PaymentDate5_ToolTip", "Enter Payment Date 5")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate6 display text; yields "" when neither the hook nor the date provide text.
    ''' </summary>
    Public ReadOnly Property PaymentDate6_Formatted As String
        Get
            Dim _Ret As String = ""
            If UserGetFormattedValue("PaymentDate6", _Ret) = False Then
                If PaymentDate6.HasValue Then _Ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate6)
            End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' PaymentDate6 follows the same storage and notification pattern, mapped to its own column of
    ''' tblBookingLine.
    ''' </summary>
    <VSEditor("tblBookingLine", "PaymentDate6")>
    Public Property PaymentDate6 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PaymentDate6.HasValue Then Return ItemModel.PaymentDate6
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' Nothing is stored and nothing is raised when ItemModel is missing.
            If ItemModel IsNot Nothing Then
                Dim _OldValue = ItemModel.PaymentDate6
                ' Notifications below depend on ChangePropertyValue reporting an actual change.
                Dim cp As Boolean = ChangePropertyValue(ItemModel.PaymentDate6, value, "PaymentDate6")
                If cp = True Then
                    RaisePropertyChanged("PaymentDate6")
                    RaisePropertyChanged("PaymentDate6_Formatted")
                    RaisePropertyChanged("PaymentDate6_Visible")
                End If
                ' Dirty flags are set even for unchanged writes, and the parent collection is
                ' flagged only when attached.
                ItemModel.MarkAsModified()
                If (Me.Attached = True) Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("PaymentDate6", _OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentDate6_Label As String
        Get
            Dim _Desc As String = ""
            ' UserGetLabelDsc can override the label before the language lookup is used.
            If UserGetLabelDsc("PaymentDate6", _Desc) = False Then
                _Desc = XperiosLanguage.GetLanguageString("PaymentDate6", "Payment Date 6")
            End If
            Return _Desc
        End Get
    End Property

    Public Property PaymentDate6_IsChecked As Boolean
        Get
            Return PaymentDate6.HasValue
        End Get
        Set(value As Boolean)
            Dim _oldvalue As Boolean = PaymentDate6.HasValue
            ' Ticking stamps today's date, overwriting any existing one; unticking clears the
            ' field through the same setter.
            PaymentDate6 = If((value = True), Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("PaymentDate6_IsChecked")
            RaisePropertyChanged("PaymentDate6_Visible")
            ' Records the checkbox change under its own name, in addition to the date change
            ' already reported by the setter.
            PropertyModified(Of Boolean)("PaymentDate6_IsChecked", _oldvalue, True)
        End Set
    End Property

End Class
