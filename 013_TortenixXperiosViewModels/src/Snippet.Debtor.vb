''' <summary>
''' View model for one hire row in the debtor's SLA hire list. Each field follows the same pattern:
''' a value property backed by ItemModel, plus _Label, _ToolTip, _Visible and sometimes _Formatted
''' or _IsChecked companions that the view binds to by name.
''' </summary>
Public Class Debtor_SelectSLAHireViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Setters read this only when Attached is True, and RootViewModel checks it for Nothing first.
    ''' A detached item still gets a value here, because the constructor links the parent whether or
    ''' not Attach is set.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Debtor_SelectSLAHireViewModelCollection
        Get
            ' CType returns Nothing when no parent is set, which is the case in design mode. It
            ' throws InvalidCastException if ParentListCollection holds a different collection
            ' type.
            Return CType(ParentListCollection, Debtor_SelectSLAHireViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Every field getter and setter in this class goes through this property. The row's field
    ''' values therefore live in the model object, and FinancialYearNo is the only value held by the
    ''' view model itself.
    ''' </summary>
    Public Property ItemModel As Global.Tortenix.Xperios.Models.Debtor_SelectSLAHireModel
        Get
            ' Typed view of ItemModelBase. It is Nothing until a model is assigned, and every
            ' getter and setter below checks for that case.
            Return CType(ItemModelBase, Global.Tortenix.Xperios.Models.Debtor_SelectSLAHireModel)
        End Get
        Set(value As Global.Tortenix.Xperios.Models.Debtor_SelectSLAHireModel)
            ' Swapping the model changes what every getter returns from the next read on. This
            ' setter raises no PropertyChanged for the individual fields itself.
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The VSEditor attribute pairs the property with a table name and a column name. Each value
    ''' property below carries the same attribute with its own pair; FinancialYearNo has none.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblHire", "AcademicYear")>
    Public Property AcademicYear As Guid?
        Get
            ' Starts as Nothing, and exactly one of the three branches below assigns it.
            Dim result As Guid?
            ' In design mode there is no model, so the getter returns a sample value that lets the
            ' designer render the field.
            If Bootstrapper.IsDesignMode Then
                result = New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                ' Both arms of this test give result the same value as ItemModel.AcademicYear. The
                ' getter therefore returns the model's value unchanged, Nothing included.
                If ItemModel.AcademicYear.HasValue Then
                    result = ItemModel.AcademicYear
                Else
                    result = Nothing
                End If
            Else
                ' With no model the getter yields Nothing. AcademicYear_IsChecked then reads
                ' False, and AcademicYear_Visible hides the field in View mode when user code does
                ' not decide.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' With no ItemModel there is nothing to store into, so the assignment is silently
            ' dropped and no change is recorded.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue is called, so PropertyModified receives the
                ' value from before this assignment and not the new one.
                Dim oldValue As Guid? = ItemModel.AcademicYear
                ' ChangePropertyValue gets the model field, the new value and the property name,
                ' and returns True only when it wrote a differing value. For example, setting the
                ' same year twice raises the notifications on the first assignment only.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.AcademicYear, value, "AcademicYear") Then
                    ' Raised only after the model already holds the new value, so a control that
                    ' reads back during the event sees the new year.
                    RaisePropertyChanged("AcademicYear")
                    ' Visibility in View mode depends on whether the value is empty, so the
                    ' _Visible binding must be refreshed whenever the value changes.
                    RaisePropertyChanged("AcademicYear_Visible")
                End If
                ' MarkAsModified, Modified and PropertyModified run whether or not
                ' ChangePropertyValue reported a change. Assigning an equal value therefore still
                ' flags the row and the record as modified.
                ItemModel.MarkAsModified()
                ' Only an attached item flags its parent collection. An item built with Attach =
                ' False is not in VmList, so its edits must not mark the collection dirty.
                If Attached Then
                    ' Nothing in this class clears this flag, so one edit to an attached row
                    ' leaves the collection marked modified until other code resets it.
                    ParentCollection.Modified = True
                End If
                ' Flags the row view model as well as its model, so both the row and the model
                ' report the edit.
                Modified = True
                ' Every PropertyModified call in this class passes True as the last argument. The
                ' old value is the one from before the assignment; for example, changing from
                ' Nothing to a year passes Nothing here.
                Me.PropertyModified(Of Guid?)("AcademicYear", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text is looked up afresh on each read. No change notification is raised for any _Label
    ''' property in this class, so a bound caption updates only when the binding reads it again.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            ' Initialised to "" so result holds a defined value before it is handed to
            ' UserGetLabelDsc, which may fill it.
            Dim result As String = ""
            ' UserGetLabelDsc fills result and returns True when user code supplies a label.
            ' Otherwise the localized string is looked up, with the English text as the fallback.
            If Not UserGetLabelDsc("AcademicYear", result) Then
                ' The label key is the bare property name, while the tooltip for the same field
                ' uses the name plus "_ToolTip".
                result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion that reads True whenever AcademicYear holds a value. That includes design
    ''' mode, because the getter then returns a sample value.
    ''' </summary>
    Public Property AcademicYear_IsChecked As Boolean
        Get
            ' Reading through the AcademicYear property rather than ItemModel means a missing
            ' model reads as unchecked instead of failing.
            Return AcademicYear.HasValue
        End Get
        Set(value As Boolean)
            ' Records whether a value existed before the assignment below. This is the old value
            ' that PropertyModified receives for AcademicYear_IsChecked.
            Dim oldValue As Boolean
            ' Read through the property, so a missing model gives Nothing here and oldValue
            ' becomes False.
            Dim current As Guid? = AcademicYear
            oldValue = current.HasValue
            If Not value Then
                AcademicYear = Nothing
            Else
                AcademicYear = Nothing
            End If
            ' Raised unconditionally, even when the stored value did not change, so the checkbox
            ' re-reads its state after every click.
            RaisePropertyChanged("AcademicYear_IsChecked")
            RaisePropertyChanged("AcademicYear_Visible")
            ' Reported under the _IsChecked name with the prior checked state. The AcademicYear
            ' assignment above makes its own PropertyModified call under "AcademicYear" when a
            ' model exists.
            Me.PropertyModified(Of Boolean)("AcademicYear_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility rules: an explicit Hide or Show from user code wins. When user code does not
    ''' specify, View mode hides an empty value, and every other mode always shows the field so it
    ''' can be filled in. Any unrecognised result hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Defaults to False, which is also what the Case Else arm returns.
            Dim result As Boolean
            ' User code is asked on every read, so its answer can depend on the row's current
            ' state; the result is not cached.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' Only this case applies the built-in rule. In View mode a row with AcademicYear =
                ' Nothing is hidden and a row with any year is shown; in any other mode the field
                ' is shown either way.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AcademicYear.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Reached for any enumeration value other than the three handled above.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' An empty string from UserDefinedToolTip means no user tooltip is defined, so the
            ' localized default is used instead.
            Dim result As String = UserDefinedToolTip("AcademicYear")
            ' In Visual Basic a Nothing string also compares equal to "", so a Nothing from
            ' UserDefinedToolTip falls back to the localized text too.
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Integer, so "no value" cannot be told apart from 0. The getter, the setter
    ''' and the _Visible rule all treat 0 as the empty case.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo As Integer
        Get
            Dim result As Integer
            ' Sample value for the designer; at run time the model value is returned.
            If Bootstrapper.IsDesignMode Then
                ' A non-zero sample, so AcademicYearNo_Visible shows the field in the designer.
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.AcademicYearNo
            Else
                ' Gives the same value as a stored 0 in the model. Callers cannot tell a missing
                ' model from a real 0 by reading this property.
                result = 0
            End If
            Return result
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                ' Captured before the write so PropertyModified below gets the prior number; for
                ' example, changing 3 to 4 passes 3.
                Dim oldValue As Integer = ItemModel.AcademicYearNo
                ' When the value differs, ChangePropertyValue writes it into the model and returns
                ' True, and only then is the change notification raised.
                If Me.ChangePropertyValue(Of Integer)(ItemModel.AcademicYearNo, value, "AcademicYearNo") Then
                    ' Unlike the AcademicYear setter, this one raises only the value's own name
                    ' and not AcademicYearNo_Visible.
                    RaisePropertyChanged("AcademicYearNo")
                End If
                ' Runs even when the new number equals the old one, as in every setter in this
                ' class.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Integer)("AcademicYearNo", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same two-step lookup as AcademicYear_Label, keyed by "AcademicYearNo".
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYearNo", result) Then
                result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The built-in rule here is numeric. In View mode a value of 0 hides the field and 2 shows it;
    ''' outside View mode both are shown.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' AcademicYearNo is not nullable, so 0 stands for "no value" here. The
                        ' getter also returns 0 when there is no ItemModel.
                        If AcademicYearNo = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User code is asked under "AcademicYearNo", and the localized fallback uses the key
    ''' "AcademicYearNo_ToolTip".
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AcademicYearNo")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid handled exactly like AcademicYear, with its own label, checkbox, visibility
    ''' and tooltip companions.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblAcademicYearTerm", "AcademicYearTerm")>
    Public Property AcademicYearTerm As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                ' Both arms produce ItemModel.AcademicYearTerm, so Nothing in the model comes back
                ' as Nothing.
                If ItemModel.AcademicYearTerm.HasValue Then
                    result = ItemModel.AcademicYearTerm
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.AcademicYearTerm
                ' When the term changes, AcademicYearTerm_Visible is raised too, because in View
                ' mode visibility depends on whether a term is set.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
                    RaisePropertyChanged("AcademicYearTerm")
                    RaisePropertyChanged("AcademicYearTerm_Visible")
                End If
                ' Marks the model modified even when ChangePropertyValue found no difference.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("AcademicYearTerm", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The English fallback matches AcademicYearTermDsc_Label's text, so both fields show the same
    ''' caption unless a translation or user code sets them apart.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm", result) Then
                result = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads True in design mode and whenever the model holds a term, and False when there is no
    ''' model.
    ''' </summary>
    Public Property AcademicYearTerm_IsChecked As Boolean
        Get
            Return AcademicYearTerm.HasValue
        End Get
        Set(value As Boolean)
            ' Holds whether a term existed before the assignment below, for the PropertyModified
            ' call at the end.
            Dim oldValue As Boolean
            Dim current As Guid? = AcademicYearTerm
            oldValue = current.HasValue
            If Not value Then
                AcademicYearTerm = Nothing
            Else
                AcademicYearTerm = Nothing
            End If
            ' Raised on every set, whether or not the stored term changed.
            RaisePropertyChanged("AcademicYearTerm_IsChecked")
            RaisePropertyChanged("AcademicYearTerm_Visible")
            ' Logged under the _IsChecked name; the AcademicYearTerm setter logs its own change
            ' under "AcademicYearTerm".
            Me.PropertyModified(Of Boolean)("AcademicYearTerm_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same built-in rule as AcademicYear_Visible, keyed on whether a term is set.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, in View mode a row without a term hides this field, while a
                        ' row with a term shows it.
                        If Not AcademicYearTerm.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "AcademicYearTerm", and the localized fallback uses the key
    ''' "AcademicYearTerm_ToolTip".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AcademicYearTerm")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 50 is carried only on the attribute; this property's setter does not check
    ''' the length.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public Property AcademicYearTermDsc As String
        Get
            Dim result As String
            ' Design mode short-circuits the model lookup, so the designer never needs an
            ' ItemModel.
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder text; never returned at run time.
                result = "(AcademicYearTermDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the model's string as it is, which may be Nothing when the model holds
                ' none.
                result = ItemModel.AcademicYearTermDsc
            Else
                ' No model gives Nothing, which AcademicYearTermDsc_Visible treats as empty.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this string cannot be cleared to Nothing through the
            ' view model; assign "" to empty it. The same rule applies to ChargeBasis and
            ' ResourceGroupDsc.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value can still be Nothing, because only incoming Nothing values are
                ' refused above.
                Dim oldValue As String = ItemModel.AcademicYearTermDsc
                ' A differing string is written, and its _Visible companion is raised as well,
                ' since an empty description hides the field in View mode.
                If Me.ChangePropertyValue(Of String)(ItemModel.AcademicYearTermDsc, value, "AcademicYearTermDsc") Then
                    RaisePropertyChanged("AcademicYearTermDsc")
                    RaisePropertyChanged("AcademicYearTermDsc_Visible")
                End If
                ' Runs for any non-Nothing assignment, including one equal to the current text.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("AcademicYearTermDsc", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses its own key, "AcademicYearTermDsc", but the same English fallback as
    ''' AcademicYearTerm_Label.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYearTermDsc", result) Then
                result = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode with no user decision, a description of Nothing or "" is hidden and "Spring" is
    ''' shown. In other modes the field is shown regardless.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYearTermDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing Nothing = "" yields True, so a missing
                        ' description counts as empty and hides the field in View mode.
                        If AcademicYearTermDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "AcademicYearTermDsc", and the localized fallback uses the key
    ''' "AcademicYearTermDsc_ToolTip".
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AcademicYearTermDsc")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AcademicYearTermDsc_ToolTip", "Enter Academic Year Term")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for Charge, recomputed from Charge on every read. User code may supply its own
    ''' text; otherwise the currency format below applies.
    ''' </summary>
    Public ReadOnly Property Charge_Formatted As String
        Get
            ' Starts as "" so that, when user code returns True, whatever it wrote into result is
            ' returned as is.
            Dim result As String = ""
            ' When user code returns True, its text is shown even if Charge is Nothing.
            If Not UserGetFormattedValue("Charge", result) Then
                ' "{0:c}" formats with the current culture's currency settings, so 12.5 becomes
                ' "$12.50" under en-US. A Charge of Nothing formats to "".
                result = String.Format("{0:c}", Charge)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A nullable Decimal, unlike Cost, which is a plain Decimal and so cannot be empty.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblActivityRateCharge", "Charge")>
    Public Property Charge As Decimal?
        Get
            Dim result As Decimal?
            If Bootstrapper.IsDesignMode Then
                ' Design sample of 1, which Charge_Formatted shows as "$1.00" under en-US.
                result = New Decimal?(1D)
            ElseIf ItemModel IsNot Nothing Then
                ' Both arms yield ItemModel.Charge, so the model's value, Nothing included, passes
                ' through unchanged.
                If ItemModel.Charge.HasValue Then
                    result = ItemModel.Charge
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Decimal?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal? = ItemModel.Charge
                ' A differing charge raises three names, the value, its formatted text and its
                ' visibility, because both companions are derived from Charge.
                If Me.ChangePropertyValue(Of Decimal?)(ItemModel.Charge, value, "Charge") Then
                    RaisePropertyChanged("Charge")
                    ' Charge_Formatted is derived from Charge, so it has to be raised alongside
                    ' Charge or the bound text goes stale.
                    RaisePropertyChanged("Charge_Formatted")
                    RaisePropertyChanged("Charge_Visible")
                End If
                ' Marks the model modified even when ChangePropertyValue found no difference.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Decimal?)("Charge", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label key and English fallback are both "Charge".
    ''' </summary>
    Public ReadOnly Property Charge_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Charge", result) Then
                result = XperiosLanguage.GetLanguageString("Charge", "Charge")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads True whenever Charge holds a value, including 0. Charge_Visible hides a 0 in View
    ''' mode, so a ticked checkbox can sit beside a hidden field.
    ''' </summary>
    Public Property Charge_IsChecked As Boolean
        Get
            Return Charge.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Charge.HasValue
            ' Raised on every set so bindings re-read the checkbox and the field's visibility.
            RaisePropertyChanged("Charge_IsChecked")
            RaisePropertyChanged("Charge_Visible")
            Me.PropertyModified(Of Boolean)("Charge_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility rule for Charge; the empty test used in View mode is the zero test below.
    ''' </summary>
    Public ReadOnly Property Charge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Charge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' GetValueOrDefault turns Nothing into 0, so in View mode a missing charge
                        ' and a zero charge are both hidden, while 12.50 is shown.
                        If Charge.GetValueOrDefault() = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "Charge", and the localized fallback uses the key
    ''' "Charge_ToolTip".
    ''' </summary>
    Public ReadOnly Property Charge_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Charge")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Charge_ToolTip", "Enter Charge")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 1 is carried only on the attribute; the setter does not enforce it.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblActivityRate", "ChargeBasis", MaxLength:=1)>
    Public Property ChargeBasis As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(ActivityRateChargeBasis Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the model's string unchanged, which may be Nothing.
                result = ItemModel.ChargeBasis
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ChargeBasis
                If Me.ChangePropertyValue(Of String)(ItemModel.ChargeBasis, value, "ChargeBasis") Then
                    ' Only ChargeBasis is raised here, not ChargeBasis_Visible, unlike the
                    ' AcademicYearTermDsc setter.
                    RaisePropertyChanged("ChargeBasis")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("ChargeBasis", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label key "ChargeBasis", with the English fallback "Charge Basis".
    ''' </summary>
    Public ReadOnly Property ChargeBasis_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ChargeBasis", result) Then
                result = XperiosLanguage.GetLanguageString("ChargeBasis", "Charge Basis")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' With no user-code decision, View mode hides a ChargeBasis of Nothing or "" and shows a
    ''' one-character value such as "X". Other modes always show it.
    ''' </summary>
    Public ReadOnly Property ChargeBasis_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ChargeBasis = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ChargeBasis_ToolTip As String
        Get
            ' User code is asked for this tooltip under the key "ActivityRateChargeBasis", not
            ' "ChargeBasis". A user tooltip for this field must be registered under that key,
            ' while the localized fallback uses "ChargeBasis_ToolTip".
            Dim result As String = UserDefinedToolTip("ActivityRateChargeBasis")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ChargeBasis_ToolTip", "Enter Charge Basis")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for Cost, recomputed on each read. User code can replace it by returning True
    ''' from UserGetFormattedValue.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim result As String = ""
            ' When user code returns True, the text it placed in result is returned in place of
            ' the currency format.
            If Not UserGetFormattedValue("Cost", result) Then
                ' Currency format of the current culture. A Cost of 0 gives the culture's zero
                ' amount, such as "$0.00" under en-US, not an empty string.
                result = String.Format("{0:c}", Cost)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute here gives "" as its first argument, while every other field names a table.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("", "Cost")>
    Public Property Cost As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                ' Design sample of 1, so Cost_Visible shows the field and Cost_Formatted has a
                ' non-zero amount to render.
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Cost
            Else
                ' No model gives 0, which Cost_Visible hides in View mode and Cost_Formatted still
                ' renders as the currency's zero amount.
                result = 0D
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                ' Prior cost for PropertyModified; for example, changing 10.00 to 12.00 passes
                ' 10.00.
                Dim oldValue As Decimal = ItemModel.Cost
                ' This setter raises Cost and Cost_Formatted but not Cost_Visible.
                If Me.ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost") Then
                    RaisePropertyChanged("Cost")
                    ' Cost_Formatted is derived from Cost and must be refreshed alongside it.
                    RaisePropertyChanged("Cost_Formatted")
                End If
                ' Marks the model modified even when the cost did not change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Decimal)("Cost", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label key and English fallback are both "Cost".
    ''' </summary>
    Public ReadOnly Property Cost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Cost", result) Then
                result = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Cost is a plain Decimal, so a zero cost is treated as empty and hidden
                        ' in View mode.
                        If Cost = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "Cost", and the localized fallback uses the key "Cost_ToolTip".
    ''' </summary>
    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Cost")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for FinishDate, recomputed on every read and raised by the FinishDate setter
    ''' whenever the date changes.
    ''' </summary>
    Public ReadOnly Property FinishDate_Formatted As String
        Get
            ' Stays "" when user code declines and no date is set.
            Dim result As String = ""
            ' User code is consulted first. Its True result wins even when FinishDate is Nothing.
            If Not UserGetFormattedValue("FinishDate", result) Then
                ' A missing date leaves the result as "" rather than formatting Nothing.
                If FinishDate.HasValue Then
                    ' The dd-MMM-yy format uses the UI culture's month abbreviations. For example,
                    ' 5 March 2024 becomes "05-Mar-24" under an English UI culture. A user-code
                    ' formatter, when it returns True, replaces this format entirely.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A nullable date. Nothing means no finish date, which the checkbox, the formatted text and
    ''' View-mode visibility all treat as empty.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblHire", "FinishDate")>
    Public Property FinishDate As DateTime?
        Get
            Dim result As DateTime?
            ' In the designer every date field gets the same sample, 1 January 2000, which
            ' FinishDate_Formatted renders as "01-Jan-00" under an English UI culture.
            If Bootstrapper.IsDesignMode Then
                ' Fixed sample date for the designer, so the formatted text has something to show.
                result = New DateTime?(CDate("01-Jan-2000"))
            ElseIf ItemModel IsNot Nothing Then
                ' Both arms return ItemModel.FinishDate, so the stored date comes back with its
                ' time of day intact.
                If ItemModel.FinishDate.HasValue Then
                    result = ItemModel.FinishDate
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.FinishDate
                ' A changed date raises the value, its formatted text and its visibility, since
                ' all three depend on it.
                If Me.ChangePropertyValue(Of DateTime?)(ItemModel.FinishDate, value, "FinishDate") Then
                    RaisePropertyChanged("FinishDate")
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged("FinishDate_Visible")
                End If
                ' Runs even when the date was unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of DateTime?)("FinishDate", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label key "FinishDate", with the English fallback "Finish Date".
    ''' </summary>
    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("FinishDate", result) Then
                result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads True when a finish date is present, so the checkbox mirrors whether the field is
    ''' filled.
    ''' </summary>
    Public Property FinishDate_IsChecked As Boolean
        Get
            Return FinishDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            Dim current As DateTime? = FinishDate
            ' Captures the prior filled state before the assignment replaces or clears the date.
            oldValue = current.HasValue
            ' Ticking the box fills in today's local date with the time stripped. Unticking clears
            ' the date. For example, ticking at 15:40 on 5 March 2024 stores 5 March 2024 00:00.
            FinishDate = If(value, New DateTime?(DateTime.Now.Date), Nothing)
            ' Setting the checkbox to True while a date is already present still replaces that
            ' date with today's, because the assignment above does not look at the current value.
            RaisePropertyChanged("FinishDate_IsChecked")
            ' The assignment above already raises FinishDate_Visible when the value changes. This
            ' raise also covers the case where it did not change.
            RaisePropertyChanged("FinishDate_Visible")
            ' Logged under the _IsChecked name with the prior state; the FinishDate setter logs
            ' the date change itself when a model exists.
            Me.PropertyModified(Of Boolean)("FinishDate_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' With no user-code decision, a row in View mode without a finish date hides this field, and a
    ''' row with one shows it. Other modes always show it.
    ''' </summary>
    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not FinishDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "FinishDate", and the localized fallback uses the key
    ''' "FinishDate_ToolTip".
    ''' </summary>
    Public ReadOnly Property FinishDate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("FinishDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property FromDate_Formatted As String
        Get
            ' Stays "" when user code declines and FromDate is Nothing.
            Dim result As String = ""
            ' User code's True result replaces the date format entirely, even for a missing date.
            If Not UserGetFormattedValue("FromDate", result) Then
                If FromDate.HasValue Then
                    ' Same dd-MMM-yy rule as FinishDate_Formatted. Under an English UI culture, 1
                    ' September 2023 gives "01-Sep-23".
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same nullable-date pattern as FinishDate: the designer sample, then the model
    ''' value, then Nothing.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblAcademicYearTerm", "FromDate")>
    Public Property FromDate As DateTime?
        Get
            Dim result As DateTime?
            If Bootstrapper.IsDesignMode Then
                result = New DateTime?(CDate("01-Jan-2000"))
            ElseIf ItemModel IsNot Nothing Then
                ' Both arms return the model's value, so Nothing and dates with a time part pass
                ' through unchanged.
                If ItemModel.FromDate.HasValue Then
                    result = ItemModel.FromDate
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.FromDate
                ' A changed date raises FromDate, FromDate_Formatted and FromDate_Visible
                ' together.
                If Me.ChangePropertyValue(Of DateTime?)(ItemModel.FromDate, value, "FromDate") Then
                    RaisePropertyChanged("FromDate")
                    RaisePropertyChanged("FromDate_Formatted")
                    RaisePropertyChanged("FromDate_Visible")
                End If
                ' Marks the model modified even for an unchanged date.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of DateTime?)("FromDate", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label key "FromDate", with the English fallback "From Date".
    ''' </summary>
    Public ReadOnly Property FromDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("FromDate", result) Then
                result = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when FromDate holds a value.
    ''' </summary>
    Public Property FromDate_IsChecked As Boolean
        Get
            Return FromDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            Dim current As DateTime? = FromDate
            ' Prior filled state, reported to PropertyModified after the assignment below.
            oldValue = current.HasValue
            ' Ticking the box stores today's date at midnight; unticking clears it.
            FromDate = If(value, New DateTime?(DateTime.Now.Date), Nothing)
            ' Raised on every set, whether or not the stored date changed.
            RaisePropertyChanged("FromDate_IsChecked")
            RaisePropertyChanged("FromDate_Visible")
            ' Logs the checkbox change with its prior state, separately from the FromDate setter's
            ' own log.
            Me.PropertyModified(Of Boolean)("FromDate_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' View mode hides an empty FromDate unless user code decides otherwise; other modes show it.
    ''' </summary>
    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not FromDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "FromDate", and the localized fallback uses the key
    ''' "FromDate_ToolTip".
    ''' </summary>
    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("FromDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid with no _IsChecked or _Formatted companion, so it cannot be left empty
    ''' through this view model.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblHire", "HireID")>
    Public Property HireID As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.HireID
            Else
                ' Assigning Nothing to a Guid yields the type's default value rather than a null.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.HireID
                ' Only HireID is raised; none of its companions depend on the value.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.HireID, value, "HireID") Then
                    RaisePropertyChanged("HireID")
                End If
                ' Marks the model modified even when the ID was unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("HireID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label key "HireID", with the English fallback "Hire ID".
    ''' </summary>
    Public ReadOnly Property HireID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("HireID", result) Then
                result = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property HireID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both arms return True, so without a user-code decision the ID is shown in
                    ' every mode, whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "HireID", and the localized fallback uses the key
    ''' "HireID_ToolTip".
    ''' </summary>
    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("HireID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Integer, so 0 stands for "no quantity" in the _Visible rule.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblHire", "Quantity")>
    Public Property Quantity As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Quantity
            Else
                ' No model gives 0, the same value Quantity_Visible treats as empty.
                result = 0
            End If
            Return result
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                ' Prior quantity for PropertyModified; for example, changing 2 to 5 passes 2.
                Dim oldValue As Integer = ItemModel.Quantity
                ' Only Quantity is raised on a change, not Quantity_Visible.
                If Me.ChangePropertyValue(Of Integer)(ItemModel.Quantity, value, "Quantity") Then
                    RaisePropertyChanged("Quantity")
                End If
                ' Runs even when the quantity was unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Integer)("Quantity", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label key and English fallback are both "Quantity".
    ''' </summary>
    Public ReadOnly Property Quantity_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Quantity", result) Then
                result = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' With no user-code decision, View mode hides a quantity of 0 and shows 1 or more; other modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A quantity of 0 is treated as empty and hidden in View mode.
                        If Quantity = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "Quantity", and the localized fallback uses the key
    ''' "Quantity_ToolTip".
    ''' </summary>
    Public ReadOnly Property Quantity_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Quantity")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Quantity_ToolTip", "Enter Quantity")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid handled like AcademicYear, with label, checkbox, visibility and tooltip
    ''' companions.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblHire", "ResourceGroup")>
    Public Property ResourceGroup As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                ' Both arms return ItemModel.ResourceGroup, so an unset group comes back as
                ' Nothing.
                If ItemModel.ResourceGroup.HasValue Then
                    result = ItemModel.ResourceGroup
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ResourceGroup
                ' A changed group raises its visibility too, because View mode hides the field
                ' when no group is set.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                    RaisePropertyChanged("ResourceGroup")
                    RaisePropertyChanged("ResourceGroup_Visible")
                End If
                ' Marks the model modified even when the group was unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("ResourceGroup", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label key "ResourceGroup", with the English fallback "Resource Group", the same text as
    ''' ResourceGroupDsc_Label.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ResourceGroup", result) Then
                result = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return result
        End Get
    End Property

    Public Property ResourceGroup_IsChecked As Boolean
        Get
            ' True when a group is set, including the design-mode sample.
            Return ResourceGroup.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            Dim current As Guid? = ResourceGroup
            ' Prior filled state, for the PropertyModified call at the end of this setter.
            oldValue = current.HasValue
            If Not value Then
                ResourceGroup = Nothing
            Else
                ResourceGroup = Nothing
            End If
            ' Raised on every set so the checkbox and the visibility binding re-read their values.
            RaisePropertyChanged("ResourceGroup_IsChecked")
            RaisePropertyChanged("ResourceGroup_Visible")
            ' Logs the checkbox change; the ResourceGroup setter logs its own value change when a
            ' model exists.
            Me.PropertyModified(Of Boolean)("ResourceGroup_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' View mode hides the field when no group is set, unless user code decides otherwise; other
    ''' modes show it.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ResourceGroup.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "ResourceGroup", and the localized fallback uses the key
    ''' "ResourceGroup_ToolTip".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ResourceGroup")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 100 is carried only on the attribute; the setter does not check the length.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(ResourceGroupDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the model's description unchanged, which may be Nothing.
                result = ItemModel.ResourceGroupDsc
            Else
                ' No model gives Nothing, which ResourceGroupDsc_Visible treats the same as "".
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ResourceGroupDsc
                If Me.ChangePropertyValue(Of String)(ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") Then
                    ' Only ResourceGroupDsc is raised here, not ResourceGroupDsc_Visible.
                    RaisePropertyChanged("ResourceGroupDsc")
                End If
                ' Runs for any non-Nothing assignment, including one equal to the current text.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("ResourceGroupDsc", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses its own key but the same English fallback, "Resource Group", as ResourceGroup_Label.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ResourceGroupDsc", result) Then
                result = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both count as empty here, so either hides the field in
                        ' View mode.
                        If ResourceGroupDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The English fallback tooltip is identical to ResourceGroup's, though the lookup keys differ.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ResourceGroupDsc")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ResourceGroupDsc_ToolTip", "Enter Resource Group")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property StartDate_Formatted As String
        Get
            ' Stays "" when user code declines and StartDate is Nothing.
            Dim result As String = ""
            ' A True result from user code replaces the date format even when no start date is
            ' set.
            If Not UserGetFormattedValue("StartDate", result) Then
                If StartDate.HasValue Then
                    ' Same dd-MMM-yy rule as FinishDate_Formatted; a missing StartDate stays "".
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A nullable date following the same pattern as FinishDate.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblHire", "StartDate")>
    Public Property StartDate As DateTime?
        Get
            Dim result As DateTime?
            If Bootstrapper.IsDesignMode Then
                ' Design sample of 1 January 2000, rendered by StartDate_Formatted as "01-Jan-00"
                ' under an English UI culture.
                result = New DateTime?(CDate("01-Jan-2000"))
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.StartDate.HasValue Then
                    result = ItemModel.StartDate
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.StartDate
                ' A changed date raises StartDate, StartDate_Formatted and StartDate_Visible
                ' together.
                If Me.ChangePropertyValue(Of DateTime?)(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                ' Marks the model modified even for an unchanged date.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of DateTime?)("StartDate", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label key "StartDate", with the English fallback "Start Date".
    ''' </summary>
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("StartDate", result) Then
                result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return result
        End Get
    End Property

    Public Property StartDate_IsChecked As Boolean
        Get
            ' Checked exactly when StartDate holds a value.
            Return StartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            Dim current As DateTime? = StartDate
            ' Prior filled state, reported to PropertyModified after the assignment below.
            oldValue = current.HasValue
            ' Ticking the box stores today's date at midnight; unticking clears it.
            StartDate = If(value, New DateTime?(DateTime.Now.Date), Nothing)
            ' Raised on every set. Ticking an already-ticked box still replaces the stored start
            ' date with today's date.
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            ' Logs the checkbox change separately from the StartDate setter's own log.
            Me.PropertyModified(Of Boolean)("StartDate_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' View mode hides an empty StartDate unless user code decides otherwise; other modes show it.
    ''' </summary>
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not StartDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "StartDate", and the localized fallback uses the key
    ''' "StartDate_ToolTip".
    ''' </summary>
    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("StartDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A nullable Byte, so a set term number lies between 0 and 255.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblAcademicYearTerm", "TermNo")>
    Public Property TermNo As Byte?
        Get
            Dim result As Byte?
            If Bootstrapper.IsDesignMode Then
                ' Design sample of 1 as a Byte, so the designer has a term number to show.
                result = New Byte?(CByte(1))
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.TermNo.HasValue Then
                    result = ItemModel.TermNo
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Byte?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte? = ItemModel.TermNo
                ' A changed term number raises TermNo and TermNo_Visible.
                If Me.ChangePropertyValue(Of Byte?)(ItemModel.TermNo, value, "TermNo") Then
                    RaisePropertyChanged("TermNo")
                    RaisePropertyChanged("TermNo_Visible")
                End If
                ' Marks the model modified even when the number was unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Byte?)("TermNo", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label key "TermNo", with the English fallback "Term No".
    ''' </summary>
    Public ReadOnly Property TermNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TermNo", result) Then
                result = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return result
        End Get
    End Property

    Public Property TermNo_IsChecked As Boolean
        Get
            ' True when a term number is set, including a value of 0.
            Return TermNo.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = TermNo.HasValue
            ' Raised on every set so the checkbox and visibility bindings re-read their values.
            RaisePropertyChanged("TermNo_IsChecked")
            RaisePropertyChanged("TermNo_Visible")
            Me.PropertyModified(Of Boolean)("TermNo_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property TermNo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TermNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both arms return True, so unlike the other nullable fields, TermNo stays
                        ' visible in View mode even when no term number is set.
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "TermNo", and the localized fallback uses the key
    ''' "TermNo_ToolTip".
    ''' </summary>
    Public ReadOnly Property TermNo_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("TermNo")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("TermNo_ToolTip", "Enter Term No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ToDate_Formatted As String
        Get
            ' Stays "" when user code declines and ToDate is Nothing.
            Dim result As String = ""
            ' A True result from user code replaces the date format, even for a missing date.
            If Not UserGetFormattedValue("ToDate", result) Then
                If ToDate.HasValue Then
                    ' Same dd-MMM-yy rule as FinishDate_Formatted; a missing ToDate stays "".
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A nullable date following the same pattern as FromDate.
    ''' </summary>
    <Global.Tortenix.Xperios.Core.VSEditor("tblAcademicYearTerm", "ToDate")>
    Public Property ToDate As DateTime?
        Get
            Dim result As DateTime?
            If Bootstrapper.IsDesignMode Then
                ' The same sample date as the other date fields, so designer rows show matching
                ' dates.
                result = New DateTime?(CDate("01-Jan-2000"))
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ToDate.HasValue Then
                    result = ItemModel.ToDate
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.ToDate
                ' A changed date raises ToDate, ToDate_Formatted and ToDate_Visible together.
                If Me.ChangePropertyValue(Of DateTime?)(ItemModel.ToDate, value, "ToDate") Then
                    RaisePropertyChanged("ToDate")
                    RaisePropertyChanged("ToDate_Formatted")
                    RaisePropertyChanged("ToDate_Visible")
                End If
                ' Marks the model modified even for an unchanged date.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of DateTime?)("ToDate", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label key "ToDate", with the English fallback "To Date".
    ''' </summary>
    Public ReadOnly Property ToDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ToDate", result) Then
                result = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return result
        End Get
    End Property

    Public Property ToDate_IsChecked As Boolean
        Get
            ' Checked exactly when ToDate holds a value.
            Return ToDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            Dim current As DateTime? = ToDate
            ' Prior filled state, reported to PropertyModified after the assignment below.
            oldValue = current.HasValue
            ' Ticking the box stores today's date at midnight; unticking clears it.
            ToDate = If(value, New DateTime?(DateTime.Now.Date), Nothing)
            ' Raised on every set. Ticking while a date exists still replaces it with today's date
            ' at midnight.
            RaisePropertyChanged("ToDate_IsChecked")
            RaisePropertyChanged("ToDate_Visible")
            ' Logs the checkbox change separately from the ToDate setter's own log.
            Me.PropertyModified(Of Boolean)("ToDate_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' View mode hides an empty ToDate unless user code decides otherwise; other modes show it.
    ''' </summary>
    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ToDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' User text is looked up under "ToDate", and the localized fallback uses the key
    ''' "ToDate_ToolTip".
    ''' </summary>
    Public ReadOnly Property ToDate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ToDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ToDate_ToolTip", "Enter To Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Root of the view-model tree, reached through the parent collection.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Left as Nothing unless a parent collection is reachable.
            Dim result As IUpdateableViewModel
            ' Without a parent collection, as in design mode, there is no root to reach, so
            ' Nothing is returned instead of dereferencing a null parent.
            If ParentCollection Is Nothing Then
                result = Nothing
            Else
                ' Delegates up one level, so every row reports the same root as the collection it
                ' belongs to, attached or not.
                result = ParentCollection.RootViewModel
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Attach = True both links the item to ParentCollection and adds it to VmList. With Attach =
    ''' False the item knows its parent but is not listed in it.
    ''' </summary>
    Public Sub New(ParentCollection As Debtor_SelectSLAHireViewModelCollection, Attach As Boolean)
        ' In design mode no parent is linked and Attached stays at its default, so
        ' ParentCollection is Nothing for the item's whole life.
        If Not Bootstrapper.IsDesignMode Then
            ' The parent is linked even when Attach is False, so ParentCollection and
            ' RootViewModel work for a detached item.
            ParentListCollection = ParentCollection
            ' This recorded value decides whether the setters also flag ParentCollection.Modified.
            Attached = Attach
            ' Attach = True requires a non-Nothing ParentCollection, because the next line reads
            ' its VmList.
            If Attach Then
                ' The item joins VmList before ItemTypeDsc is set and before InitialiseViewModel
                ' runs, so the collection lists it while it is still being set up.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set before InitialiseViewModel runs, and this happens in both design and
        ' run modes.
        ItemTypeDsc = "Debtor_SelectSLAHires"
        ' Called last, after the parent link, Attached and ItemTypeDsc are already in place.
        InitialiseViewModel()
    End Sub

#Region "CustomProperties"

    ''' <summary>
    ''' A plain auto-property. Setting it does not touch ItemModel, raise PropertyChanged or mark
    ''' the row modified, so the value is not saved with the record.
    ''' </summary>
    Public Property FinancialYearNo As Integer

#End Region

End Class
