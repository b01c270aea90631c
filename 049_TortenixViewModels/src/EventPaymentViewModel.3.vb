' Surfaces the nullable payment date columns of the event payment item model as bindable
' view-model properties. For a payment date, the value property reads and writes ItemModel, and
' the setter is the single point that raises change notifications and sets the modified flags on
' the model, the view model and, when attached, the parent collection. The _Formatted, _Label,
' _IsChecked, _Visible and _ToolTip properties derive display state from that value. Each of them
' first asks a user hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility,
' UserDefinedToolTip) and falls back to built-in behaviour only when the hook supplies nothing.
' _IsChecked toggles a date on or off by assigning through the value setter, so its edits follow
' the same notification and dirty-tracking path.
Imports System.IO

Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.Managers
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Imports Tortenix.Models


Partial Public Class EventPaymentViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Property ViewModels "

#Region " Property -  PaymentDate2 (tblEventPayment) "

    ''' <summary>
    ''' Value property for PaymentDate2. The getter passes through ItemModel's nullable date, and
    ''' the setter pushes edits back to it. The _Formatted, _IsChecked and _Visible members all read
    ''' this property, so a change here must raise notifications for them.
    ''' </summary>
    <VSEditor(Names.tblEventPayment, Names.PaymentDate2)>
    Public Property PaymentDate2() As Nullable(Of Date)

#Region " Property_Get may be promoted to a separate file "

        Get
            ' In design mode the getter returns a fixed sample date without touching ItemModel.
            ' Bound controls therefore always have a value to render when no model exists.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            ' Both inner branches yield the model's own value, so an empty model date and a
            ' missing ItemModel both come out as Nothing with HasValue False.
            If IsNothing(Me.ItemModel) = False Then
                If Me.ItemModel.PaymentDate2.HasValue Then
                    Return Me.ItemModel.PaymentDate2
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

#End Region

#Region " Property_Set may be promoted to a separate file "

        Set(value As Nullable(Of Date))
            ' The pre-edit value is captured before ChangePropertyValue runs so PropertyModified
            ' can report it. Unlike the getter, the setter reads ItemModel without a check, so
            ' ItemModel must be assigned before this property is set.
            Dim _oldValue As Nullable(Of Date) = Me.ItemModel.PaymentDate2

            ' Notifications for the value and its _Formatted text are raised only when
            ' ChangePropertyValue returns True, so bound views refresh both together.
            If Me.ChangePropertyValue(Of Nullable(Of Date))(
                               Me.ItemModel.PaymentDate2, value,
                               Names.PaymentDate2) = True Then
                Me.RaisePropertyChanged(Names.PaymentDate2)
                Me.RaisePropertyChanged(Names.PaymentDate2_Formatted)
            End If

            ' The dirty flags are set whether or not ChangePropertyValue reported a change, so
            ' assigning the same date again still marks the item, the view model and any attached
            ' parent collection as modified.
            Me.ItemModel.MarkAsModified()
            ' ParentCollection is touched only while Attached is True. A detached view model
            ' updates only its own flags and the model's.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            ' PropertyModified runs last, after every flag is set, and receives the old value
            ' captured before the change together with True.
            Me.PropertyModified(Names.PaymentDate2, _oldValue, True)

        End Set

#End Region

    End Property

    ''' <summary>
    ''' The caption shown for PaymentDate2. A user-supplied label wins, and otherwise the text
    ''' lookup is used.
    ''' </summary>
    Public ReadOnly Property PaymentDate2_Label() As String
        Get
            Dim _LabelDsc As String = ""

            ' UserGetLabelDsc fills _LabelDsc and returns True when it has a label. On False the
            ' text resource keyed by the column name is used, with "Payment Date 2" as its
            ' default.
            If UserGetLabelDsc(Names.PaymentDate2, _LabelDsc) = False Then _LabelDsc = EnsembleViewModel.GetTextString(Names.PaymentDate2, "Payment Date 2")

            Return _LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of PaymentDate2. It is checked exactly when the date has a value, and toggling
    ''' it clears or fills the date.
    ''' </summary>
    Public Property PaymentDate2_IsChecked() As Boolean
        Get
            Return (PaymentDate2.HasValue)
        End Get
        Set(value As Boolean)
            ' HasValue is read through the PaymentDate2 getter, so in design mode the old state is
            ' always True.
            Dim _oldValue = (PaymentDate2.HasValue)

            If value = False Then
                PaymentDate2 = Nothing
            Else
                ' Checking stores today's date with the time part stripped. Setting True on an
                ' already checked box replaces any existing date with today's.
                PaymentDate2 = Date.Now.Date
            End If

            ' These notifications fire after the PaymentDate2 setter has raised its own. _Visible
            ' is included because in Readable mode it depends on HasValue.
            Me.RaisePropertyChanged(Names.PaymentDate2_IsChecked)
            Me.RaisePropertyChanged(Names.PaymentDate2_Visible)

            ' A second PropertyModified call reports the Boolean change. The date setter has
            ' already reported the date change with its old value.
            Me.PropertyModified(Names.PaymentDate2_IsChecked, _oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Decides whether the PaymentDate2 editor is shown. The user hook may force hide or show;
    ''' otherwise the view mode and the presence of a date decide.
    ''' </summary>
    Public ReadOnly Property PaymentDate2_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(Names.PaymentDate2)
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.CheckIt

                    ' Under CheckIt, Readable mode hides an empty date and shows a filled one.
                    ' Every other view mode shows the field, even when it is empty, so it can be
                    ' entered.
                    If Me.ViewMode = ViewModeEnum.Readable Then
                        If (PaymentDate2.HasValue) = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select

            ' Reached only when the hook returns a value other than Hide, Show or CheckIt. Any
            ' such value hides the field.
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Tooltip text for PaymentDate2, taken from user configuration when present.
    ''' </summary>
    Public ReadOnly Property PaymentDate2_ToolTip() As String
        Get
            Dim _TipDsc As String = Me.UserDefinedToolTip(Names.PaymentDate2)

            ' An empty user tooltip falls back to "Enter " followed by the column name constant,
            ' not the localized label.
            If _TipDsc = "" Then _TipDsc = "Enter " & Names.PaymentDate2

            Return _TipDsc
        End Get
    End Property


#End Region

#Region " Property -  PaymentDate3 (tblEventPayment) "

    ''' <summary>
    ''' Display text for PaymentDate3. It is an empty string when there is no date and no user
    ''' formatting.
    ''' </summary>
    Public ReadOnly Property PaymentDate3_Formatted() As String
#Region " Property_Get may be promoted to a separate file "

        Get
            Dim _FormattedValue As String = ""

            ' When UserGetFormattedValue returns True, its string is used exactly as returned,
            ' even if empty. The date is not inspected in that case.
            If UserGetFormattedValue(Names.PaymentDate3, _FormattedValue) = False Then
                ' The format is a two-digit day, the abbreviated month name from the current UI
                ' culture, and a two-digit year, joined by hyphens; a day value of 7 prints as 07.
                ' With no date, _FormattedValue stays "".
                If Me.PaymentDate3.HasValue Then _FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate3)
            End If

            Return _FormattedValue
        End Get

#End Region

    End Property

    ''' <summary>
    ''' Value property for PaymentDate3. Its getter and setter follow the same rules as PaymentDate2
    ''' against ItemModel.PaymentDate3.
    ''' </summary>
    <VSEditor(Names.tblEventPayment, Names.PaymentDate3)>
    Public Property PaymentDate3() As Nullable(Of Date)

#Region " Property_Get may be promoted to a separate file "

        Get
            ' The design-mode sample also feeds PaymentDate3_Formatted, which then shows that date
            ' in the short day-month-year pattern.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            If IsNothing(Me.ItemModel) = False Then
                If Me.ItemModel.PaymentDate3.HasValue Then
                    Return Me.ItemModel.PaymentDate3
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

#End Region

#Region " Property_Set may be promoted to a separate file "

        Set(value As Nullable(Of Date))
            ' The old value must be read before ChangePropertyValue runs, or PropertyModified
            ' would see the new date instead.
            Dim _oldValue As Nullable(Of Date) = Me.ItemModel.PaymentDate3

            If Me.ChangePropertyValue(Of Nullable(Of Date))(
                               Me.ItemModel.PaymentDate3, value,
                               Names.PaymentDate3) = True Then
                ' Raising _Formatted alongside the value keeps the text display in step.
                ' _IsChecked and _Visible are raised only when the change comes through
                ' PaymentDate3_IsChecked.
                Me.RaisePropertyChanged(Names.PaymentDate3)
                Me.RaisePropertyChanged(Names.PaymentDate3_Formatted)
            End If

            ' Marking runs even for a no-op assignment, so any set of this property leaves the
            ' record dirty.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(Names.PaymentDate3, _oldValue, True)

        End Set

#End Region

    End Property

    ''' <summary>
    ''' The label lookup uses the PaymentDate3 key with "Payment Date 3" as its default text.
    ''' </summary>
    Public ReadOnly Property PaymentDate3_Label() As String
        Get
            Dim _LabelDsc As String = ""

            If UserGetLabelDsc(Names.PaymentDate3, _LabelDsc) = False Then _LabelDsc = EnsembleViewModel.GetTextString(Names.PaymentDate3, "Payment Date 3")

            Return _LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Reads through the PaymentDate3 getter, so with no ItemModel the box shows unchecked.
    ''' </summary>
    Public Property PaymentDate3_IsChecked() As Boolean
        Get
            Return (PaymentDate3.HasValue)
        End Get
        Set(value As Boolean)
            Dim _oldValue = (PaymentDate3.HasValue)

            If value = False Then
                ' Clearing goes through the PaymentDate3 setter, so the model date becomes Nothing
                ' and the same notifications and dirty flags apply.
                PaymentDate3 = Nothing
            Else
                ' Date.Now.Date keeps only the local calendar day, with the time at midnight.
                PaymentDate3 = Date.Now.Date
            End If

            Me.RaisePropertyChanged(Names.PaymentDate3_IsChecked)
            Me.RaisePropertyChanged(Names.PaymentDate3_Visible)

            ' The Boolean old value lets handlers see the checked state before the toggle.
            Me.PropertyModified(Names.PaymentDate3_IsChecked, _oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Hook results decide first. Only CheckIt falls through to the view mode and HasValue test.
    ''' </summary>
    Public ReadOnly Property PaymentDate3_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(Names.PaymentDate3)
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.CheckIt

                    ' In Readable mode an empty PaymentDate3 is hidden rather than shown blank.
                    If Me.ViewMode = ViewModeEnum.Readable Then
                        If (PaymentDate3.HasValue) = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select

            ' Any unlisted hook result hides the field.
            Return False

        End Get
    End Property

    Public ReadOnly Property PaymentDate3_ToolTip() As String
        Get
            Dim _TipDsc As String = Me.UserDefinedToolTip(Names.PaymentDate3)

            ' A non-empty user tooltip is returned unchanged. Only an empty one gets the generic
            ' "Enter " prompt.
            If _TipDsc = "" Then _TipDsc = "Enter " & Names.PaymentDate3

            Return _TipDsc
        End Get
    End Property


#End Region

#Region " Property -  PaymentDate4 (tblEventPayment) "

    ''' <summary>
    ''' Same hook-then-format logic as PaymentDate3_Formatted, applied to PaymentDate4.
    ''' </summary>
    Public ReadOnly Property PaymentDate4_Formatted() As String
#Region " Property_Get may be promoted to a separate file "

        Get
            Dim _FormattedValue As String = ""

            If UserGetFormattedValue(Names.PaymentDate4, _FormattedValue) = False Then
                ' Formatting uses CurrentUICulture, so the month abbreviation follows the UI
                ' language rather than the formatting culture.
                If Me.PaymentDate4.HasValue Then _FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate4)
            End If

            Return _FormattedValue
        End Get

#End Region

    End Property

    ''' <summary>
    ''' Value property for PaymentDate4. Writes require ItemModel, while reads tolerate its absence.
    ''' </summary>
    <VSEditor(Names.tblEventPayment, Names.PaymentDate4)>
    Public Property PaymentDate4() As Nullable(Of Date)

#Region " Property_Get may be promoted to a separate file "

        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            If IsNothing(Me.ItemModel) = False Then
                If Me.ItemModel.PaymentDate4.HasValue Then
                    Return Me.ItemModel.PaymentDate4
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

#End Region

#Region " Property_Set may be promoted to a separate file "

        Set(value As Nullable(Of Date))
            ' Captured for PropertyModified; ItemModel must be non-null here.
            Dim _oldValue As Nullable(Of Date) = Me.ItemModel.PaymentDate4

            If Me.ChangePropertyValue(Of Nullable(Of Date))(
                               Me.ItemModel.PaymentDate4, value,
                               Names.PaymentDate4) = True Then
                ' Only a change accepted by ChangePropertyValue refreshes the value and its
                ' formatted text.
                Me.RaisePropertyChanged(Names.PaymentDate4)
                Me.RaisePropertyChanged(Names.PaymentDate4_Formatted)
            End If

            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached to it.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(Names.PaymentDate4, _oldValue, True)

        End Set

#End Region

    End Property

    ''' <summary>
    ''' A user label overrides the default "Payment Date 4" text.
    ''' </summary>
    Public ReadOnly Property PaymentDate4_Label() As String
        Get
            Dim _LabelDsc As String = ""

            If UserGetLabelDsc(Names.PaymentDate4, _LabelDsc) = False Then _LabelDsc = EnsembleViewModel.GetTextString(Names.PaymentDate4, "Payment Date 4")

            Return _LabelDsc
        End Get
    End Property

    Public Property PaymentDate4_IsChecked() As Boolean
        Get
            Return (PaymentDate4.HasValue)
        End Get
        Set(value As Boolean)
            Dim _oldValue = (PaymentDate4.HasValue)

            If value = False Then
                PaymentDate4 = Nothing
            Else
                ' Checking stamps today's date, replacing any earlier PaymentDate4.
                PaymentDate4 = Date.Now.Date
            End If

            Me.RaisePropertyChanged(Names.PaymentDate4_IsChecked)
            ' _Visible is refreshed because the Readable-mode rule depends on whether a date is
            ' set.
            Me.RaisePropertyChanged(Names.PaymentDate4_Visible)

            Me.PropertyModified(Names.PaymentDate4_IsChecked, _oldValue, True)

        End Set
    End Property

    Public ReadOnly Property PaymentDate4_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(Names.PaymentDate4)
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.CheckIt

                    If Me.ViewMode = ViewModeEnum.Readable Then
                        ' Readable mode shows PaymentDate4 only when it holds a date.
                        If (PaymentDate4.HasValue) = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property PaymentDate4_ToolTip() As String
        Get
            Dim _TipDsc As String = Me.UserDefinedToolTip(Names.PaymentDate4)

            ' The fallback prompt concatenates the column name constant.
            If _TipDsc = "" Then _TipDsc = "Enter " & Names.PaymentDate4

            Return _TipDsc
        End Get
    End Property


#End Region

#Region " Property -  PaymentDate5 (tblEventPayment) "

    ''' <summary>
    ''' Display text for PaymentDate5. It is an empty string unless a hook supplies text or a date
    ''' exists.
    ''' </summary>
    Public ReadOnly Property PaymentDate5_Formatted() As String
#Region " Property_Get may be promoted to a separate file "

        Get
            Dim _FormattedValue As String = ""

            If UserGetFormattedValue(Names.PaymentDate5, _FormattedValue) = False Then
                ' The user hook gets the first chance; the short date pattern applies only when it
                ' declines.
                If Me.PaymentDate5.HasValue Then _FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate5)
            End If

            Return _FormattedValue
        End Get

#End Region

    End Property

    ''' <summary>
    ''' Value property for PaymentDate5, wired the same way to ItemModel.PaymentDate5.
    ''' </summary>
    <VSEditor(Names.tblEventPayment, Names.PaymentDate5)>
    Public Property PaymentDate5() As Nullable(Of Date)

#Region " Property_Get may be promoted to a separate file "

        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            If IsNothing(Me.ItemModel) = False Then
                If Me.ItemModel.PaymentDate5.HasValue Then
                    Return Me.ItemModel.PaymentDate5
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

#End Region

#Region " Property_Set may be promoted to a separate file "

        Set(value As Nullable(Of Date))
            ' The pre-change value is recorded so PropertyModified can report old against new.
            Dim _oldValue As Nullable(Of Date) = Me.ItemModel.PaymentDate5

            If Me.ChangePropertyValue(Of Nullable(Of Date))(
                               Me.ItemModel.PaymentDate5, value,
                               Names.PaymentDate5) = True Then
                Me.RaisePropertyChanged(Names.PaymentDate5)
                Me.RaisePropertyChanged(Names.PaymentDate5_Formatted)
            End If

            ' The model is marked modified on every assignment, changed or not.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(Names.PaymentDate5, _oldValue, True)

        End Set

#End Region

    End Property

    Public ReadOnly Property PaymentDate5_Label() As String
        Get
            Dim _LabelDsc As String = ""

            ' Falls back to the text lookup with "Payment Date 5" when no user label exists.
            If UserGetLabelDsc(Names.PaymentDate5, _LabelDsc) = False Then _LabelDsc = EnsembleViewModel.GetTextString(Names.PaymentDate5, "Payment Date 5")

            Return _LabelDsc
        End Get
    End Property

    Public Property PaymentDate5_IsChecked() As Boolean
        Get
            Return (PaymentDate5.HasValue)
        End Get
        Set(value As Boolean)
            Dim _oldValue = (PaymentDate5.HasValue)

            If value = False Then
                PaymentDate5 = Nothing
            Else
                ' Today's date without a time part becomes the new PaymentDate5.
                PaymentDate5 = Date.Now.Date
            End If

            Me.RaisePropertyChanged(Names.PaymentDate5_IsChecked)
            Me.RaisePropertyChanged(Names.PaymentDate5_Visible)

            Me.PropertyModified(Names.PaymentDate5_IsChecked, _oldValue, True)

        End Set
    End Property

    Public ReadOnly Property PaymentDate5_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(Names.PaymentDate5)
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.CheckIt

                    If Me.ViewMode = ViewModeEnum.Readable Then
                        ' An empty PaymentDate5 is hidden only in Readable mode.
                        If (PaymentDate5.HasValue) = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property PaymentDate5_ToolTip() As String
        Get
            Dim _TipDsc As String = Me.UserDefinedToolTip(Names.PaymentDate5)

            If _TipDsc = "" Then _TipDsc = "Enter " & Names.PaymentDate5

            Return _TipDsc
        End Get
    End Property


#End Region

#Region " Property -  PaymentDate6 (tblEventPayment) "

    ''' <summary>
    ''' Display text for PaymentDate6, built by the same hook-then-pattern rule.
    ''' </summary>
    Public ReadOnly Property PaymentDate6_Formatted() As String
#Region " Property_Get may be promoted to a separate file "

        Get
            Dim _FormattedValue As String = ""

            If UserGetFormattedValue(Names.PaymentDate6, _FormattedValue) = False Then
                ' The output uses the short day, abbreviated month and two-digit year pattern
                ' under the UI culture.
                If Me.PaymentDate6.HasValue Then _FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate6)
            End If

            Return _FormattedValue
        End Get

#End Region

    End Property

    ''' <summary>
    ''' Value property for PaymentDate6. Reads return Nothing without a model, and writes go
    ''' straight to ItemModel.PaymentDate6.
    ''' </summary>
    <VSEditor(Names.tblEventPayment, Names.PaymentDate6)>
    Public Property PaymentDate6() As Nullable(Of Date)

#Region " Property_Get may be promoted to a separate file "

        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            If IsNothing(Me.ItemModel) = False Then
                If Me.ItemModel.PaymentDate6.HasValue Then
                    Return Me.ItemModel.PaymentDate6
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

#End Region

#Region " Property_Set may be promoted to a separate file "

        Set(value As Nullable(Of Date))
            Dim _oldValue As Nullable(Of Date) = Me.ItemModel.PaymentDate6

            ' When ChangePropertyValue returns False no notifications are raised, but the flags
            ' below are still set.
            If Me.ChangePropertyValue(Of Nullable(Of Date))(
                               Me.ItemModel.PaymentDate6, value,
                               Names.PaymentDate6) = True Then
                Me.RaisePropertyChanged(Names.PaymentDate6)
                Me.RaisePropertyChanged(Names.PaymentDate6_Formatted)
            End If

            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(Names.PaymentDate6, _oldValue, True)

        End Set

#End Region

    End Property

    Public ReadOnly Property PaymentDate6_Label() As String
        Get
            Dim _LabelDsc As String = ""

            ' The default label text "Payment Date 6" is used only when UserGetLabelDsc returns
            ' False.
            If UserGetLabelDsc(Names.PaymentDate6, _LabelDsc) = False Then _LabelDsc = EnsembleViewModel.GetTextString(Names.PaymentDate6, "Payment Date 6")

            Return _LabelDsc
        End Get
    End Property

    Public Property PaymentDate6_IsChecked() As Boolean
        Get
            Return (PaymentDate6.HasValue)
        End Get
        Set(value As Boolean)
            Dim _oldValue = (PaymentDate6.HasValue)

            If value = False Then
                PaymentDate6 = Nothing
            Else
                ' Checking always overwrites PaymentDate6 with today's date.
                PaymentDate6 = Date.Now.Date
            End If

            Me.RaisePropertyChanged(Names.PaymentDate6_IsChecked)
            Me.RaisePropertyChanged(Names.PaymentDate6_Visible)

            Me.PropertyModified(Names.PaymentDate6_IsChecked, _oldValue, True)

        End Set
    End Property

    Public ReadOnly Property PaymentDate6_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(Names.PaymentDate6)
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.CheckIt

                    If Me.ViewMode = ViewModeEnum.Readable Then
                        ' Readable mode hides the field while PaymentDate6 is empty.
                        If (PaymentDate6.HasValue) = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property PaymentDate6_ToolTip() As String
        Get
            Dim _TipDsc As String = Me.UserDefinedToolTip(Names.PaymentDate6)

            If _TipDsc = "" Then _TipDsc = "Enter " & Names.PaymentDate6

            Return _TipDsc
        End Get
    End Property


#End Region

#Region " Property -  PaymentDate7 (tblEventPayment) "

    ''' <summary>
    ''' Display text for PaymentDate7, following the same hook-then-pattern rule.
    ''' </summary>
    Public ReadOnly Property PaymentDate7_Formatted() As String
#Region " Property_Get may be promoted to a separate file "

        Get
            Dim _FormattedValue As String = ""

            If UserGetFormattedValue(Names.PaymentDate7, _FormattedValue) = False Then
                If Me.PaymentDate7.HasValue Then _FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate7)
            End If

            Return _FormattedValue
        End Get

#End Region

    End Property

    ''' <summary>
    ''' Value property for PaymentDate7. It follows the same read, write and notify flow as the
    ''' other payment dates.
    ''' </summary>
    <VSEditor(Names.tblEventPayment, Names.PaymentDate7)>
    Public Property PaymentDate7() As Nullable(Of Date)

#Region " Property_Get may be promoted to a separate file "

        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            If IsNothing(Me.ItemModel) = False Then
                If Me.ItemModel.PaymentDate7.HasValue Then
                    Return Me.ItemModel.PaymentDate7
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

#End Region

#Region " Property_Set may be promoted to a separate file "

        Set(value As Nullable(Of Date))
            ' ItemModel must exist here, because its old date is read before the update.
            Dim _oldValue As Nullable(Of Date) = Me.ItemModel.PaymentDate7

            If Me.ChangePropertyValue(Of Nullable(Of Date))(
                               Me.ItemModel.PaymentDate7, value,
                               Names.PaymentDate7) = True Then
                Me.RaisePropertyChanged(Names.PaymentDate7)
                Me.RaisePropertyChanged(Names.PaymentDate7_Formatted)
            End If

            Me.ItemModel.MarkAsModified()
            ' The parent collection's Modified flag is set only when Attached is True.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(Names.PaymentDate7, _oldValue, True)

        End Set

#End Region

    End Property

    Public ReadOnly Property PaymentDate7_Label() As String
        Get
            Dim _LabelDsc As String = ""

            If UserGetLabelDsc(Names.PaymentDate7, _LabelDsc) = False Then _LabelDsc = EnsembleViewModel.GetTextString(Names.PaymentDate7, "Payment Date 7")

            Return _LabelDsc
        End Get
    End Property

    Public Property PaymentDate7_IsChecked() As Boolean
        Get
            Return (PaymentDate7.HasValue)
        End Get
        Set(value As Boolean)
            Dim _oldValue = (PaymentDate7.HasValue)

            If value = False Then
                PaymentDate7 = Nothing
            Else
                ' A new check on PaymentDate7 stores today's date at midnight.
                PaymentDate7 = Date.Now.Date
            End If

            Me.RaisePropertyChanged(Names.PaymentDate7_IsChecked)
            Me.RaisePropertyChanged(Names.PaymentDate7_Visible)

            Me.PropertyModified(Names.PaymentDate7_IsChecked, _oldValue, True)

        End Set
    End Property

    Public ReadOnly Property PaymentDate7_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(Names.PaymentDate7)
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.CheckIt

                    If Me.ViewMode = ViewModeEnum.Readable Then
                        ' Readable mode shows PaymentDate7 only when it has a value.
                        If (PaymentDate7.HasValue) = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property PaymentDate7_ToolTip() As String
        Get
            Dim _TipDsc As String = Me.UserDefinedToolTip(Names.PaymentDate7)

            If _TipDsc = "" Then _TipDsc = "Enter " & Names.PaymentDate7

            Return _TipDsc
        End Get
    End Property


#End Region

#Region " Property -  PaymentDate8 (tblEventPayment) "

    ''' <summary>
    ''' Display text for PaymentDate8; it is empty unless a hook result or a date is present.
    ''' </summary>
    Public ReadOnly Property PaymentDate8_Formatted() As String
#Region " Property_Get may be promoted to a separate file "

        Get
            Dim _FormattedValue As String = ""

            If UserGetFormattedValue(Names.PaymentDate8, _FormattedValue) = False Then
                If Me.PaymentDate8.HasValue Then _FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate8)
            End If

            Return _FormattedValue
        End Get

#End Region

    End Property

    ''' <summary>
    ''' Value property for PaymentDate8, backed by ItemModel.PaymentDate8.
    ''' </summary>
    <VSEditor(Names.tblEventPayment, Names.PaymentDate8)>
    Public Property PaymentDate8() As Nullable(Of Date)

#Region " Property_Get may be promoted to a separate file "

        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            If IsNothing(Me.ItemModel) = False Then
                If Me.ItemModel.PaymentDate8.HasValue Then
                    Return Me.ItemModel.PaymentDate8
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

#End Region

#Region " Property_Set may be promoted to a separate file "

        Set(value As Nullable(Of Date))
            ' The old date is captured first so the change record can include it.
            Dim _oldValue As Nullable(Of Date) = Me.ItemModel.PaymentDate8

            If Me.ChangePropertyValue(Of Nullable(Of Date))(
                               Me.ItemModel.PaymentDate8, value,
                               Names.PaymentDate8) = True Then
                Me.RaisePropertyChanged(Names.PaymentDate8)
                Me.RaisePropertyChanged(Names.PaymentDate8_Formatted)
            End If

            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            ' Listeners receive the PaymentDate8 key, the old value and True after all flags are
            ' set.
            Me.PropertyModified(Names.PaymentDate8, _oldValue, True)

        End Set

#End Region

    End Property

    Public ReadOnly Property PaymentDate8_Label() As String
        Get
            Dim _LabelDsc As String = ""

            If UserGetLabelDsc(Names.PaymentDate8, _LabelDsc) = False Then _LabelDsc = EnsembleViewModel.GetTextString(Names.PaymentDate8, "Payment Date 8")

            Return _LabelDsc
        End Get
    End Property

    Public Property PaymentDate8_IsChecked() As Boolean
        Get
            Return (PaymentDate8.HasValue)
        End Get
        Set(value As Boolean)
            Dim _oldValue = (PaymentDate8.HasValue)

            If value = False Then
                PaymentDate8 = Nothing
            Else
                ' Checking sets PaymentDate8 to today, discarding any earlier date.
                PaymentDate8 = Date.Now.Date
            End If

            Me.RaisePropertyChanged(Names.PaymentDate8_IsChecked)
            Me.RaisePropertyChanged(Names.PaymentDate8_Visible)

            Me.PropertyModified(Names.PaymentDate8_IsChecked, _oldValue, True)

        End Set
    End Property

    Public ReadOnly Property PaymentDate8_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(Names.PaymentDate8)
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.CheckIt

                    If Me.ViewMode = ViewModeEnum.Readable Then
                        ' An empty PaymentDate8 is hidden in Readable mode and shown in every
                        ' other mode.
                        If (PaymentDate8.HasValue) = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property PaymentDate8_ToolTip() As String
        Get
            Dim _TipDsc As String = Me.UserDefinedToolTip(Names.PaymentDate8)

            If _TipDsc = "" Then _TipDsc = "Enter " & Names.PaymentDate8

            Return _TipDsc
        End Get
    End Property


#End Region

#Region " Property -  PaymentDate9 (tblEventPayment) "

    ''' <summary>
    ''' Display text for PaymentDate9. It reads the PaymentDate9 property, so the result depends on
    ''' that property's getter.
    ''' </summary>
    Public ReadOnly Property PaymentDate9_Formatted() As String
#Region " Property_Get may be promoted to a separate file "

        Get
            Dim _FormattedValue As String = ""

            ' A True return from the user hook short-circuits the built-in formatting.
            If UserGetFormattedValue(Names.PaymentDate9, _FormattedValue) = False Then
                ' The built-in path formats only when PaymentDate9 has a value, using the same
                ' short pattern and UI culture as the other dates.
                If Me.PaymentDate9.HasValue Then _FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate9)
            End If

            ' The result is an empty string when neither the hook nor a date provides text.
            Return _FormattedValue
        End Get

#End Region

    End Property

#End Region

#End Region

End Class
