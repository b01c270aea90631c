Imports System.ComponentModel
Imports System.Windows
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.XperiosDataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' One fee-calculation row shown as a list item. ItemModelBase and ParentListCollection from
''' ListItemBaseViewModel are re-exposed with their concrete types. Every field property below
''' follows one of a few repeated read-through and write-through shapes, so a change to how one
''' field notifies, flags or shows itself usually has to be repeated for each field of the same
''' type.
''' </summary>
Public Class TuitionApplicant_FeeCalculationViewModel
    Inherits ListItemBaseViewModel

#Region "Constructors"

    ''' <summary>
    ''' Creates the item and, outside design mode, links it to its collection. Attach decides two
    ''' things: whether the item joins the collection's VmList now, and whether later edits set
    ''' ParentCollection.Modified. With Attach False the item still knows its parent, so
    ''' RootViewModel works, but its edits only flag itself and its model.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicant_FeeCalculationViewModelCollection, Attach As Boolean)

        ' In design mode no parent is stored and nothing is added to a list, so the constructor
        ' needs no real collection there and the setters never reach ParentCollection.
        If Bootstrapper.IsDesignMode = False Then
            'Standard
            Me.ParentListCollection = ParentCollection
            ' Attached is read by every field setter before it touches ParentCollection.Modified,
            ' so it has to be fixed here and not changed by the setters themselves.
            Me.Attached = Attach
            If Attach Then
                ' This goes through the ParentCollection property, which casts the
                ' ParentListCollection assigned just above, so the assignment has to come first.
                ' If a Nothing collection is passed with Attach True, this line throws a
                ' NullReferenceException.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        'Set Default Values
        Me.ItemTypeDsc = "TuitionApplicant_FeeCalculations"
        ' ItemTypeDsc is assigned before InitialiseViewModel so the value is already in place when
        ' initialisation runs. Both of these steps also run in design mode, unlike the parent
        ' linking above.
        Me.InitialiseViewModel()
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' A typed view of ParentListCollection. CType yields Nothing when no collection is stored, and
    ''' throws InvalidCastException if the stored collection is some other list type.
    ''' </summary>
    Public ReadOnly Property ParentCollection As TuitionApplicant_FeeCalculationViewModelCollection
        Get
            Return CType(Me.ParentListCollection, TuitionApplicant_FeeCalculationViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed access to ItemModelBase, which every field property goes through, and each getter and
    ''' setter tests it for Nothing first. Assigning a different model switches the row that all
    ''' fields read from. This setter itself raises no field notifications, so any refresh of bound
    ''' fields depends on the base class.
    ''' </summary>
    Public Property ItemModel As TuitionApplicant_FeeCalculationModel
        Get
            Return CType(Me.ItemModelBase, TuitionApplicant_FeeCalculationModel)
        End Get
        Set(value As TuitionApplicant_FeeCalculationModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region "Properties"

    ''' <summary>
    ''' Integer field backed by ItemModel.AcademicYearNo. The VSEditor attribute pairs it with
    ''' tblAcademicYear and the column name. This getter and setter are the shape used by the other
    ''' Integer, Byte, Decimal, Single and Boolean fields below.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo() As Integer
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder, so a designer surface shows a non-zero number without
                ' any model or database.
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AcademicYearNo
            Else
                ' Nothing converts to the Integer default, so with no model the property reads 0.
                ' The _Visible rule treats that 0 as empty.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Without a model the assignment is dropped silently. No notification is raised, no
            ' modified flag is set and PropertyModified is not called.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs so that PropertyModified
                ' receives the prior value; reading it afterwards would report the new one. For
                ' example, changing the year from 3 to 4 passes 3 as oldvalue at the end of the
                ' setter.
                Dim oldvalue As Integer = Me.ItemModel.AcademicYearNo
                ' The model field, the new value and the property name are handed to
                ' ChangePropertyValue. The change notification for AcademicYearNo is raised only
                ' when that call returns True.
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.AcademicYearNo, value, nameof(Me.AcademicYearNo)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.AcademicYearNo))
                End If
                ' The steps from here on run whether or not ChangePropertyValue returned True.
                ' Re-assigning the same value therefore still marks the model, the item and an
                ' attached parent as modified, and still calls PropertyModified.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    ' Only attached items propagate the modified state upward. A detached item
                    ' edited here leaves its collection's Modified flag as it was.
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Last step of the setter, after all modified flags are set. It passes the
                ' property name, the value captured before the change and True to the base class.
                Me.PropertyModified(nameof(Me.AcademicYearNo), oldvalue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption text for the field. If UserGetLabelDsc returns True, whatever it left in label is
    ''' used. Otherwise XperiosLanguage is asked for the string keyed by the property name, with the
    ''' readable caption passed as the second argument.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Label() As String
        Get
            ' label starts as an empty string, and that is what is returned if the hook reports
            ' True without supplying any text.
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.AcademicYearNo), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.AcademicYearNo), "Academic Year No")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the field is shown. UserCodeCheckVisibility can force Hide or Show.
    ''' Notspecified falls back to the built-in rule below, and any other enum value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            ' The hook is asked with the value property's name, not the _Visible name, so one
            ' user-code rule per field covers its visibility.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.AcademicYearNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Built-in rule: in any view mode other than Editable the field is shown. In
                    ' Editable mode it is shown only when it holds a non-default value.
                    If Me.ViewMode = eViewMode.Editable Then
                        ' Comparing an Integer with Nothing compares it with 0. For example,
                        ' AcademicYearNo 0, or no ItemModel at all, hides the field in Editable
                        ' mode, while 2 or -1 shows it.
                        If Me.AcademicYearNo = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any hook result other than the three values handled above hides the field. This
                ' is the conservative default if the enum gains members.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tool tip text. UserDefinedToolTip wins unless it returns an empty string; otherwise the
    ''' localized text is looked up.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.AcademicYearNo))
            ' VB string equality treats Nothing as equal to an empty string, so a hook that
            ' returns Nothing also falls through to the localized text.
            If toolTipText = "" Then
                ' The language key carries the _ToolTip suffix, while the label uses the bare
                ' property name. Caption and tool tip are therefore separate entries and are
                ' translated independently.
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.AcademicYearNo_ToolTip), "Enter Academic Year No")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' One-character string field from tblActivityRate, per MaxLength 1 on its VSEditor attribute.
    ''' String fields differ from the numeric shape in two ways: the design-mode value is a
    ''' bracketed placeholder built from the property name, and the setter ignores Nothing.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public Property ActivityRateChargeBasis() As String
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                ' Builds the text (ActivityRateChargeBasis Value), so the designer shows which
                ' field a control is bound to. NameOf keeps the placeholder correct if the
                ' property is renamed.
                Return "(" & NameOf(Me.ActivityRateChargeBasis) & " Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ActivityRateChargeBasis
            Else
                ' Without a model the getter returns Nothing rather than an empty string. The
                ' _Visible rule and VB string comparison treat both the same.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped before anything else, so a binding that pushes Nothing
            ' cannot clear the model field and nothing is flagged as modified. An empty string
            ' does pass this guard and is stored.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldvalue As String = Me.ItemModel.ActivityRateChargeBasis
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.ActivityRateChargeBasis, value, nameof(Me.ActivityRateChargeBasis)) = True Then
                        Me.RaisePropertyChanged(nameof(Me.ActivityRateChargeBasis))
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(nameof(Me.ActivityRateChargeBasis), oldvalue, True)
                End If
            End If

        End Set
    End Property
    ''' <summary>
    ''' Same two-step lookup as the other labels: a user-code caption if the hook supplies one,
    ''' otherwise the language string for ActivityRateChargeBasis.
    ''' </summary>
    Public ReadOnly Property ActivityRateChargeBasis_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.ActivityRateChargeBasis), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.ActivityRateChargeBasis), "Activity Rate Charge Basis")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ActivityRateChargeBasis))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' Both Nothing and an empty string hide the field in Editable mode. Any
                        ' character, even a single space, counts as a value and shows it.
                        If Me.ActivityRateChargeBasis = "" Then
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
    Public ReadOnly Property ActivityRateChargeBasis_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.ActivityRateChargeBasis))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.ActivityRateChargeBasis_ToolTip), "Enter Activity Rate Charge Basis")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer field whose VSEditor attribute gives an empty table name, unlike the table-bound
    ''' fields around it. Its getter and setter follow the AcademicYearNo shape, including the 0
    ''' default when no model is set.
    ''' </summary>
    <VSEditor("", "Adult")>
    Public Property Adult() As Integer
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Adult
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = Me.ItemModel.Adult
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.Adult, value, nameof(Me.Adult)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.Adult))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.Adult), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Adult_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.Adult), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.Adult), "Adult")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Adult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Adult))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' Adult equal to 0 hides the field in Editable mode. Any other number,
                        ' including a negative one, shows it.
                        If Me.Adult = Nothing Then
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
    Public ReadOnly Property Adult_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.Adult))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.Adult_ToolTip), "Enter Adult")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Boolean field from tblConfiguration. The design-mode placeholder is False, and its _Visible
    ''' rule ignores the current value entirely.
    ''' </summary>
    <VSEditor("tblConfiguration", "ApplySiblingDiscountToFirstSibling")>
    Public Property ApplySiblingDiscountToFirstSibling() As Boolean
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ApplySiblingDiscountToFirstSibling
            Else
                ' Nothing converts to False, so without a model this flag reads as unset rather
                ' than failing.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Boolean = Me.ItemModel.ApplySiblingDiscountToFirstSibling
                ' Boolean values go through the same ChangePropertyValue call as numbers. Only the
                ' type argument differs.
                If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.ApplySiblingDiscountToFirstSibling, value, nameof(Me.ApplySiblingDiscountToFirstSibling)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.ApplySiblingDiscountToFirstSibling))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.ApplySiblingDiscountToFirstSibling), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.ApplySiblingDiscountToFirstSibling), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.ApplySiblingDiscountToFirstSibling), "Apply Sibling Discount To First Sibling")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields and several Byte fields use this variant of the visibility rule. In the
    ''' Notspecified case the field is shown whatever the value and the view mode, so False or 0
    ''' never hides it here.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ApplySiblingDiscountToFirstSibling))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches of this inner Select are empty, so for Notspecified control
                    ' always reaches the Return True below, in Editable mode as in any other.
                    Select Case Me.ViewMode
                        Case eViewMode.Editable
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.ApplySiblingDiscountToFirstSibling))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.ApplySiblingDiscountToFirstSibling_ToolTip), "Enter Apply Sibling Discount To First Sibling")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Display text for BreakStartCharge. UserGetFormattedValue may supply it. Otherwise the value
    ''' is formatted with the standard c (currency) specifier of the current culture.
    ''' </summary>
    Public ReadOnly Property BreakStartCharge_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.BreakStartCharge), txt) = False Then
                ' For example, 1234.5 gives $1,234.50 under en-US and £1,234.50 under en-GB. In
                ' design mode the getter returns 1, which shows as $1.00 under en-US.
                txt = String.Format("{0:c}", Me.BreakStartCharge)
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Decimal money field with an empty table name in its VSEditor attribute. Its setter also
    ''' refreshes BreakStartCharge_Formatted.
    ''' </summary>
    <VSEditor("", "BreakStartCharge")>
    Public Property BreakStartCharge() As Decimal
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.BreakStartCharge
            Else
                ' Nothing converts to 0D, so with no model the charge reads 0. The _Visible rule
                ' then hides the field in Editable mode.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Decimal = Me.ItemModel.BreakStartCharge
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.BreakStartCharge, value, nameof(Me.BreakStartCharge)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.BreakStartCharge))
                    ' The formatted text is derived from the value, so it is announced together
                    ' with it. Without this a bound read-only display would keep showing the
                    ' previous amount.
                    Me.RaisePropertyChanged(nameof(Me.BreakStartCharge_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old amount reported here is the Decimal captured before ChangePropertyValue
                ' ran.
                Me.PropertyModified(nameof(Me.BreakStartCharge), oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property BreakStartCharge_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.BreakStartCharge), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.BreakStartCharge), "Break Start Charge")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property BreakStartCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.BreakStartCharge))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' A charge of exactly 0 hides the field in Editable mode. 0.01 or a
                        ' negative amount shows it.
                        If Me.BreakStartCharge = 0 Then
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
    Public ReadOnly Property BreakStartCharge_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.BreakStartCharge))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.BreakStartCharge_ToolTip), "Enter Break Start Charge")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer from tblConfiguration, with the same read-through and write-through steps as
    ''' AcademicYearNo and a design-mode value of 1.
    ''' </summary>
    <VSEditor("tblConfiguration", "CalculationOrder")>
    Public Property CalculationOrder() As Integer
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CalculationOrder
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = Me.ItemModel.CalculationOrder
                ' Only a True result from ChangePropertyValue raises the CalculationOrder
                ' notification; the modified flags below follow regardless.
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.CalculationOrder, value, nameof(Me.CalculationOrder)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.CalculationOrder))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.CalculationOrder), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CalculationOrder_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.CalculationOrder), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.CalculationOrder), "Calculation Order")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property CalculationOrder_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CalculationOrder))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' An order of 0, which is also what the getter yields without a model,
                        ' counts as unset and hides the field in Editable mode.
                        If Me.CalculationOrder = Nothing Then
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
    Public ReadOnly Property CalculationOrder_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.CalculationOrder))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.CalculationOrder_ToolTip), "Enter Calculation Order")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Same currency formatting as BreakStartCharge_Formatted, applied to Charge. A result from
    ''' UserGetFormattedValue replaces the built-in text entirely.
    ''' </summary>
    Public ReadOnly Property Charge_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.Charge), txt) = False Then
                ' For example, a Charge of 250 prints as $250.00 under en-US, with the symbol and
                ' separators taken from the current culture at the moment the property is read.
                txt = String.Format("{0:c}", Me.Charge)
            End If
            Return txt
        End Get
    End Property

    <VSEditor("", "Charge")>
    Public Property Charge() As Decimal
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                ' Design-mode charge of 1, so the currency text and the non-zero visibility rule
                ' both have something to show.
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Charge
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Decimal = Me.ItemModel.Charge
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Charge, value, nameof(Me.Charge)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.Charge))
                    ' This paired notification keeps Charge_Formatted in step with Charge whenever
                    ' ChangePropertyValue reports a change.
                    Me.RaisePropertyChanged(nameof(Me.Charge_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.Charge), oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Charge_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.Charge), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.Charge), "Charge")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Charge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Charge))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' Charge is hidden in Editable mode while it is 0, and shown in every
                        ' other view mode whatever its value.
                        If Me.Charge = 0 Then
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
    ''' <summary>
    ''' Tool tip for Charge, falling back to the language string keyed Charge_ToolTip when no user
    ''' tool tip is defined.
    ''' </summary>
    Public ReadOnly Property Charge_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.Charge))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.Charge_ToolTip), "Enter Charge")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Culture code string from tblConfiguration, whose VSEditor attribute gives MaxLength 20. As
    ''' with the other strings, assigning Nothing is ignored.
    ''' </summary>
    <VSEditor("tblConfiguration", "CultureCode", MaxLength:=20)>
    Public Property CultureCode() As String
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows (CultureCode Value) instead of a real code.
                Return "(" & NameOf(Me.CultureCode) & " Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CultureCode
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' An empty string still passes this guard and is stored, so clearing the field means
            ' assigning an empty string, not Nothing.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldvalue As String = Me.ItemModel.CultureCode
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.CultureCode, value, nameof(Me.CultureCode)) = True Then
                        Me.RaisePropertyChanged(nameof(Me.CultureCode))
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(nameof(Me.CultureCode), oldvalue, True)
                End If
            End If

        End Set
    End Property
    Public ReadOnly Property CultureCode_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.CultureCode), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.CultureCode), "Culture Code")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property CultureCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CultureCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' An empty or Nothing culture code hides the field in Editable mode; any
                        ' non-empty text shows it.
                        If Me.CultureCode = "" Then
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
    Public ReadOnly Property CultureCode_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.CultureCode))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.CultureCode_ToolTip), "Enter Culture Code")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Byte field from tblConfiguration, so values range from 0 to 255. The design-mode value is 1,
    ''' and its _Visible rule shows the field regardless of value.
    ''' </summary>
    <VSEditor("tblConfiguration", "DDDayOfMonth")>
    Public Property DDDayOfMonth() As Byte
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DDDayOfMonth
            Else
                ' For a Byte, Nothing becomes 0.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Byte = Me.ItemModel.DDDayOfMonth
                ' The Byte type argument matches the model field, so the value is stored without
                ' widening or narrowing.
                If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.DDDayOfMonth, value, nameof(Me.DDDayOfMonth)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.DDDayOfMonth))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified receives the old Byte value captured before the change.
                Me.PropertyModified(nameof(Me.DDDayOfMonth), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DDDayOfMonth_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.DDDayOfMonth), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.DDDayOfMonth), "DDDay Of Month")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DDDayOfMonth_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.DDDayOfMonth))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty branches leave the field visible even at 0 in Editable mode,
                    ' unlike the Integer fields, which hide at 0.
                    Select Case Me.ViewMode
                        Case eViewMode.Editable
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DDDayOfMonth_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.DDDayOfMonth))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.DDDayOfMonth_ToolTip), "Enter DDDay Of Month")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Byte from tblConfiguration with the same always-visible default rule as DDDayOfMonth and the
    ''' same 0 default when no model is set.
    ''' </summary>
    <VSEditor("tblConfiguration", "DDFirstMonth")>
    Public Property DDFirstMonth() As Byte
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DDFirstMonth
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Byte = Me.ItemModel.DDFirstMonth
                ' The notification for DDFirstMonth is raised only on a True result; the modified
                ' flags that follow do not depend on it.
                If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.DDFirstMonth, value, nameof(Me.DDFirstMonth)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.DDFirstMonth))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.DDFirstMonth), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DDFirstMonth_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.DDFirstMonth), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.DDFirstMonth), "DDFirst Month")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' With no hook rule this is shown in every view mode, so a 0 month is still visible for
    ''' editing.
    ''' </summary>
    Public ReadOnly Property DDFirstMonth_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.DDFirstMonth))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case eViewMode.Editable
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DDFirstMonth_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.DDFirstMonth))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.DDFirstMonth_ToolTip), "Enter DDFirst Month")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference field. Unlike the value-type fields, an absent value stays Nothing
    ''' instead of turning into a default. The setter also refreshes Debtor_Visible, because that
    ''' rule tests Debtor for Nothing.
    ''' </summary>
    <VSEditor("", "Debtor")>
    Public Property Debtor() As Guid?
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Nothing is passed through explicitly, so an absent debtor reaches bindings and
                ' Debtor_IsChecked as a nullable with no value.
                If Me.ItemModel.Debtor Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.Debtor
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' There is no guard on value here, unlike the string fields, so assigning Nothing
            ' clears the debtor once a model is present.
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Guid? = Me.ItemModel.Debtor
                ' The Guid? type argument lets ChangePropertyValue compare and store a value that
                ' may be Nothing.
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Debtor, value, nameof(Me.Debtor)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.Debtor))
                    ' Visibility depends on whether Debtor is set, so it is re-announced along
                    ' with the value whenever a change is reported.
                    Me.RaisePropertyChanged(nameof(Me.Debtor_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old value passed on may itself be Nothing when no debtor was set before.
                Me.PropertyModified(nameof(Me.Debtor), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.Debtor), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.Debtor), "Debtor")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' If the Text of a CheckBox is bound to a reference field, this property needs to reference the
    ''' parent field's ID to see if it has a value or null.  If it's null then the checkbox is unchecked, else
    ''' it can be checked.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' The Text of the Checkbox needs to be bound to the Reference TEXT field (such as SiteText).
    ''' The IsChecked property (on the checkbox) will then be bound to a function which references the
    ''' corresponding SiteID field to see if it has been set.  
    ''' Setting this property will cause the Visibility property to be checked.
    ''' </remarks>
    Public Property Debtor_IsChecked() As Boolean
        Get
            ' Checked exactly when Debtor holds a value. With no model the getter yields Nothing,
            ' so the box reads unchecked, and in design mode the placeholder Guid makes it read
            ' checked.
            Return Me.Debtor.HasValue
        End Get
        Set(Value As Boolean)
            ' Captured before Debtor is assigned below, so PropertyModified receives whether a
            ' debtor was set beforehand.
            Dim oldvalueFieldHasValue As Boolean = Me.Debtor.HasValue
            If Value = False Then
                Me.Debtor = Nothing
            Else
                Me.Debtor = Nothing
            End If
            ' Re-announces the checkbox state and Debtor_Visible, so bindings re-read both after
            ' the Debtor assignment above.
            Me.RaisePropertyChanged(NameOf(Me.Debtor_IsChecked))
            Me.RaisePropertyChanged(NameOf(Me.Debtor_Visible))
            ' Records this change under Debtor_IsChecked, with the prior HasValue as the old
            ' value. The Debtor setter has already made its own PropertyModified call for Debtor.
            Me.PropertyModified(NameOf(Me.Debtor_IsChecked), oldvalueFieldHasValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' In Editable mode a missing debtor hides the field. Any set Guid shows
                        ' it, whatever its value.
                        If Me.Debtor Is Nothing Then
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
    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.Debtor))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.Debtor_ToolTip), "Enter Debtor")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Byte from tblAcademicYear. Its visibility rule is the always-shown variant, so a value of 0
    ''' stays visible.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public Property DefaultSessions() As Byte
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                ' Design-mode value of 1 for this Byte field.
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DefaultSessions
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Byte = Me.ItemModel.DefaultSessions
                ' The Byte model field is changed through the shared ChangePropertyValue helper,
                ' which controls whether DefaultSessions is announced.
                If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.DefaultSessions, value, nameof(Me.DefaultSessions)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.DefaultSessions))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.DefaultSessions), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DefaultSessions_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.DefaultSessions), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.DefaultSessions), "Default Sessions")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DefaultSessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.DefaultSessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both inner cases are empty, so Notspecified shows DefaultSessions in every
                    ' view mode.
                    Select Case Me.ViewMode
                        Case eViewMode.Editable
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DefaultSessions_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.DefaultSessions))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.DefaultSessions_ToolTip), "Enter Default Sessions")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Boolean from tblServiceType, following the same shape as ApplySiblingDiscountToFirstSibling:
    ''' False in design mode and without a model, and always visible by default.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public Property DirectPurchase() As Boolean
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DirectPurchase
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Boolean = Me.ItemModel.DirectPurchase
                ' A False result here skips only the notification; the model and item are still
                ' flagged as modified below.
                If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.DirectPurchase, value, nameof(Me.DirectPurchase)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.DirectPurchase))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.DirectPurchase), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DirectPurchase_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.DirectPurchase), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.DirectPurchase), "Direct Purchase")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DirectPurchase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.DirectPurchase))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' DirectPurchase stays visible when False, because this Select does not test
                    ' the value.
                    Select Case Me.ViewMode
                        Case eViewMode.Editable
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DirectPurchase_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.DirectPurchase))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.DirectPurchase_ToolTip), "Enter Direct Purchase")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' One-character string from tblDiscountCode. Nothing is ignored on assignment, and a reported
    ''' change also refreshes DiscountCodeType_Visible.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public Property DiscountCodeType() As String
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return "(" & NameOf(Me.DiscountCodeType) & " Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DiscountCodeType
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing leaves the model, the flags and PropertyModified untouched.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldvalue As String = Me.ItemModel.DiscountCodeType
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.DiscountCodeType, value, nameof(Me.DiscountCodeType)) = True Then
                        Me.RaisePropertyChanged(nameof(Me.DiscountCodeType))
                        ' DiscountCodeType_Visible tests this value for an empty string, so it is
                        ' re-announced along with the value.
                        Me.RaisePropertyChanged(nameof(Me.DiscountCodeType_Visible))
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(nameof(Me.DiscountCodeType), oldvalue, True)
                End If
            End If

        End Set
    End Property
    Public ReadOnly Property DiscountCodeType_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.DiscountCodeType), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.DiscountCodeType), "Discount Code Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.DiscountCodeType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' An empty type hides the field in Editable mode until some code is
                        ' entered.
                        If Me.DiscountCodeType = "" Then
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
    Public ReadOnly Property DiscountCodeType_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.DiscountCodeType))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.DiscountCodeType_ToolTip), "Enter Discount Code Type")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Display text for the nullable discount value using the plain {0} format. A missing value
    ''' boxes to Nothing, which String.Format renders as an empty string. A value of 12.5 renders as
    ''' 12.5 under en-US and as 12,5 under de-DE.
    ''' </summary>
    Public ReadOnly Property DiscountCodeValue_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.DiscountCodeValue), txt) = False Then
                txt = String.Format("{0}", Me.DiscountCodeValue)
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Nullable Single from tblDiscountCode. Nothing means no discount value has been set, which is
    ''' kept distinct from 0.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public Property DiscountCodeValue() As System.Nullable(Of Single)
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                ' The literal 1 widens to a Single holding a value, so design mode shows a
                ' checked, visible discount.
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Explicit pass-through of Nothing, so an unset model value stays unset instead of
                ' becoming 0.
                If Me.ItemModel.DiscountCodeValue Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.DiscountCodeValue
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Single))
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As System.Nullable(Of Single) = Me.ItemModel.DiscountCodeValue
                ' Nothing is passed on like any other value, so the discount value can be cleared.
                ' No = True is written, but the Boolean result is tested the same way.
                If Me.ChangePropertyValue(Of System.Nullable(Of Single))(Me.ItemModel.DiscountCodeValue, value, NameOf(Me.DiscountCodeValue)) Then
                    Me.RaisePropertyChanged(NameOf(Me.DiscountCodeValue))
                    Me.RaisePropertyChanged(NameOf(Me.DiscountCodeValue_Formatted))
                    ' Re-announces the formatted text and the visibility, since both are derived
                    ' from this value.
                    Me.RaisePropertyChanged(NameOf(Me.DiscountCodeValue_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.DiscountCodeValue), oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeValue_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(NameOf(Me.DiscountCodeValue), label) = False Then
                label = XperiosLanguage.GetLanguageString(NameOf(Me.DiscountCodeValue), "Discount Code Value")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' If the Text of a CheckBox is bound to a reference field, this property needs to reference the
    ''' parent field's ID to see if it has a value or null.  If it's null then the checkbox is unchecked, else
    ''' it can be checked.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' The Text of the Checkbox needs to be bound to the Reference TEXT field (such as SiteText).
    ''' The IsChecked property (on the checkbox) will then be bound to a function which references the
    ''' corresponding SiteID field to see if it has been set.  
    ''' Setting this property will cause the Visibility property to be checked.
    ''' </remarks>
    Public Property DiscountCodeValue_IsChecked() As Boolean
        Get
            ' Checked when DiscountCodeValue has a value. 0 counts as a value, so a zero discount
            ' still reads as checked.
            Return Me.DiscountCodeValue.HasValue
        End Get
        Set(Value As Boolean)
            ' The checkbox state read back through the getter always comes from
            ' DiscountCodeValue.HasValue, so the bindings refreshed by the notifications below see
            ' the state of the value field.
            Dim oldvalueFieldHasValue As Boolean = Me.DiscountCodeValue.HasValue
            Me.RaisePropertyChanged(NameOf(Me.DiscountCodeValue_IsChecked))
            Me.RaisePropertyChanged(NameOf(Me.DiscountCodeValue_Visible))
            Me.PropertyModified(NameOf(Me.DiscountCodeValue_IsChecked), oldvalueFieldHasValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.DiscountCodeValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' DiscountCodeValue is nullable, so comparing it with 0 yields Nothing
                        ' when it has no value, and If treats Nothing as False. In Editable mode a
                        ' value of 0 hides the field, 5 shows it, and no value at all falls to the
                        ' Else branch and shows it.
                        If Me.DiscountCodeValue = 0 Then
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
    Public ReadOnly Property DiscountCodeValue_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(NameOf(Me.DiscountCodeValue))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(Me.DiscountCodeValue_ToolTip), "Enter Discount Code Value")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Plain {0} formatting of a non-nullable Single. For example, 0.1 shows as 0.1 and 0 shows as
    ''' 0, using the current culture's decimal separator.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInCentreTuition_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.DiscountIfPupilInCentreTuition), txt) = False Then
                txt = String.Format("{0}", Me.DiscountIfPupilInCentreTuition)
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Single from tblActivityRate. Without a model it reads 0, and in design mode it reads 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public Property DiscountIfPupilInCentreTuition() As Single
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DiscountIfPupilInCentreTuition
            Else
                Return Nothing
            End If
        End Get
        Set(value As Single)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Single = Me.ItemModel.DiscountIfPupilInCentreTuition
                If Me.ChangePropertyValue(Of Single)(Me.ItemModel.DiscountIfPupilInCentreTuition, value, nameof(Me.DiscountIfPupilInCentreTuition)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.DiscountIfPupilInCentreTuition))
                    ' Keeps the formatted text in step with the value whenever a change is
                    ' reported.
                    Me.RaisePropertyChanged(nameof(Me.DiscountIfPupilInCentreTuition_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.DiscountIfPupilInCentreTuition), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DiscountIfPupilInCentreTuition_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.DiscountIfPupilInCentreTuition), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.DiscountIfPupilInCentreTuition), "Discount If Pupil In Centre Tuition")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.DiscountIfPupilInCentreTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' Comparing a Single with Nothing compares it with 0.0, so a zero discount
                        ' hides the field in Editable mode, while 0.05 shows it.
                        If Me.DiscountIfPupilInCentreTuition = Nothing Then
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
    Public ReadOnly Property DiscountIfPupilInCentreTuition_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.DiscountIfPupilInCentreTuition))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.DiscountIfPupilInCentreTuition_ToolTip), "Enter Discount If Pupil In Centre Tuition")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Same plain {0} formatting as the centre-tuition discount, applied to
    ''' DiscountIfPupilInDirectSchoolTuition.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.DiscountIfPupilInDirectSchoolTuition), txt) = False Then
                txt = String.Format("{0}", Me.DiscountIfPupilInDirectSchoolTuition)
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Single from tblActivityRate with the same getter defaults as DiscountIfPupilInCentreTuition.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public Property DiscountIfPupilInDirectSchoolTuition() As Single
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DiscountIfPupilInDirectSchoolTuition
            Else
                Return Nothing
            End If
        End Get
        Set(value As Single)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Single = Me.ItemModel.DiscountIfPupilInDirectSchoolTuition
                If Me.ChangePropertyValue(Of Single)(Me.ItemModel.DiscountIfPupilInDirectSchoolTuition, value, nameof(Me.DiscountIfPupilInDirectSchoolTuition)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.DiscountIfPupilInDirectSchoolTuition))
                    ' The formatted companion is refreshed together with the value.
                    Me.RaisePropertyChanged(nameof(Me.DiscountIfPupilInDirectSchoolTuition_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.DiscountIfPupilInDirectSchoolTuition), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.DiscountIfPupilInDirectSchoolTuition), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.DiscountIfPupilInDirectSchoolTuition), "Discount If Pupil In Direct School Tuition")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.DiscountIfPupilInDirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' A value of 0 hides the field in Editable mode; any non-zero value shows
                        ' it.
                        If Me.DiscountIfPupilInDirectSchoolTuition = Nothing Then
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
    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.DiscountIfPupilInDirectSchoolTuition))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.DiscountIfPupilInDirectSchoolTuition_ToolTip), "Enter Discount If Pupil In Direct School Tuition")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Culture-dependent plain formatting of DiscountIfPupilInGroup, unless UserGetFormattedValue
    ''' supplies its own text.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInGroup_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.DiscountIfPupilInGroup), txt) = False Then
                txt = String.Format("{0}", Me.DiscountIfPupilInGroup)
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Single from tblActivityRate. Its setter also refreshes DiscountIfPupilInGroup_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public Property DiscountIfPupilInGroup() As Single
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DiscountIfPupilInGroup
            Else
                Return Nothing
            End If
        End Get
        Set(value As Single)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Single = Me.ItemModel.DiscountIfPupilInGroup
                If Me.ChangePropertyValue(Of Single)(Me.ItemModel.DiscountIfPupilInGroup, value, nameof(Me.DiscountIfPupilInGroup)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.DiscountIfPupilInGroup))
                    Me.RaisePropertyChanged(nameof(Me.DiscountIfPupilInGroup_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.DiscountIfPupilInGroup), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DiscountIfPupilInGroup_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.DiscountIfPupilInGroup), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.DiscountIfPupilInGroup), "Discount If Pupil In Group")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.DiscountIfPupilInGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' A group discount of 0 hides the field in Editable mode; in other view
                        ' modes it shows whatever the value.
                        If Me.DiscountIfPupilInGroup = Nothing Then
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
    Public ReadOnly Property DiscountIfPupilInGroup_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.DiscountIfPupilInGroup))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.DiscountIfPupilInGroup_ToolTip), "Enter Discount If Pupil In Group")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Plain formatting of the indirect-school discount. For example, 0.25 prints as 0.25 under
    ''' en-US.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.DiscountIfPupilInIndirectSchoolTuition), txt) = False Then
                txt = String.Format("{0}", Me.DiscountIfPupilInIndirectSchoolTuition)
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Single from tblActivityRate following the same pattern as the other three pupil discounts.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public Property DiscountIfPupilInIndirectSchoolTuition() As Single
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DiscountIfPupilInIndirectSchoolTuition
            Else
                Return Nothing
            End If
        End Get
        Set(value As Single)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Single = Me.ItemModel.DiscountIfPupilInIndirectSchoolTuition
                If Me.ChangePropertyValue(Of Single)(Me.ItemModel.DiscountIfPupilInIndirectSchoolTuition, value, nameof(Me.DiscountIfPupilInIndirectSchoolTuition)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.DiscountIfPupilInIndirectSchoolTuition))
                    Me.RaisePropertyChanged(nameof(Me.DiscountIfPupilInIndirectSchoolTuition_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.DiscountIfPupilInIndirectSchoolTuition), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.DiscountIfPupilInIndirectSchoolTuition), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.DiscountIfPupilInIndirectSchoolTuition), "Discount If Pupil In Indirect School Tuition")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.DiscountIfPupilInIndirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' Zero hides the field in Editable mode, which is also what happens when
                        ' no model is set, since the getter then yields 0.
                        If Me.DiscountIfPupilInIndirectSchoolTuition = Nothing Then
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
    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.DiscountIfPupilInIndirectSchoolTuition))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.DiscountIfPupilInIndirectSchoolTuition_ToolTip), "Enter Discount If Pupil In Indirect School Tuition")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer from tblActivityRate with a design-mode value of 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public Property Duration() As Integer
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Duration
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = Me.ItemModel.Duration
                ' Only a True result raises the Duration notification. The model, item and
                ' attached parent are flagged either way.
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.Duration, value, nameof(Me.Duration)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.Duration))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.Duration), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Duration_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.Duration), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.Duration), "Duration")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' A Duration of 0 hides the field in Editable mode; any other value shows
                        ' it.
                        If Me.Duration = Nothing Then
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
    Public ReadOnly Property Duration_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.Duration))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.Duration_ToolTip), "Enter Duration")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer from tblConfiguration, following the AcademicYearNo shape.
    ''' </summary>
    <VSEditor("tblConfiguration", "FinalInstallmentDue")>
    Public Property FinalInstallmentDue() As Integer
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.FinalInstallmentDue
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = Me.ItemModel.FinalInstallmentDue
                ' Uses the Integer type argument, matching the model's FinalInstallmentDue field.
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.FinalInstallmentDue, value, nameof(Me.FinalInstallmentDue)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.FinalInstallmentDue))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.FinalInstallmentDue), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FinalInstallmentDue_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.FinalInstallmentDue), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.FinalInstallmentDue), "Final Installment Due")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property FinalInstallmentDue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.FinalInstallmentDue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' Zero counts as unset and hides the field in Editable mode.
                        If Me.FinalInstallmentDue = Nothing Then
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
    Public ReadOnly Property FinalInstallmentDue_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.FinalInstallmentDue))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.FinalInstallmentDue_ToolTip), "Enter Final Installment Due")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' One-character string from tblActivityRate. Nothing is ignored on assignment.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public Property FreePeriods() As String
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return "(" & NameOf(Me.FreePeriods) & " Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.FreePeriods
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Guards against Nothing before checking for a model, so neither case touches the
            ' model or the modified flags.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldvalue As String = Me.ItemModel.FreePeriods
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.FreePeriods, value, nameof(Me.FreePeriods)) = True Then
                        Me.RaisePropertyChanged(nameof(Me.FreePeriods))
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(nameof(Me.FreePeriods), oldvalue, True)
                End If
            End If

        End Set
    End Property
    Public ReadOnly Property FreePeriods_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.FreePeriods), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.FreePeriods), "Free Periods")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property FreePeriods_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.FreePeriods))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' Nothing or an empty string hides the field in Editable mode.
                        If Me.FreePeriods = "" Then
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
    Public ReadOnly Property FreePeriods_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.FreePeriods))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.FreePeriods_ToolTip), "Enter Free Periods")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' One-character string with no table in its VSEditor attribute. Otherwise it behaves like the
    ''' other string fields.
    ''' </summary>
    <VSEditor("", "InstallmentOption", MaxLength:=1)>
    Public Property InstallmentOption() As String
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return "(" & NameOf(Me.InstallmentOption) & " Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.InstallmentOption
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment does nothing here, including no PropertyModified call.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldvalue As String = Me.ItemModel.InstallmentOption
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.InstallmentOption, value, nameof(Me.InstallmentOption)) = True Then
                        Me.RaisePropertyChanged(nameof(Me.InstallmentOption))
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(nameof(Me.InstallmentOption), oldvalue, True)
                End If
            End If

        End Set
    End Property
    Public ReadOnly Property InstallmentOption_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.InstallmentOption), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.InstallmentOption), "Installment Option")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property InstallmentOption_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.InstallmentOption))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' An empty option hides the field in Editable mode; any other view mode
                        ' shows it.
                        If Me.InstallmentOption = "" Then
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
    Public ReadOnly Property InstallmentOption_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.InstallmentOption))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.InstallmentOption_ToolTip), "Enter Installment Option")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer with no table in its VSEditor attribute, and a design-mode value of 1.
    ''' </summary>
    <VSEditor("", "InvoiceType")>
    Public Property InvoiceType() As Integer
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.InvoiceType
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = Me.ItemModel.InvoiceType
                ' The InvoiceType notification depends on ChangePropertyValue returning True.
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.InvoiceType, value, nameof(Me.InvoiceType)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.InvoiceType))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.InvoiceType), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property InvoiceType_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.InvoiceType), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.InvoiceType), "Invoice Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property InvoiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.InvoiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' Invoice type 0 hides the field in Editable mode.
                        If Me.InvoiceType = Nothing Then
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
    Public ReadOnly Property InvoiceType_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.InvoiceType))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.InvoiceType_ToolTip), "Enter Invoice Type")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Boolean with no table in its VSEditor attribute. It is False without a model or in design
    ''' mode.
    ''' </summary>
    <VSEditor("", "LinkedToTerms")>
    Public Property LinkedToTerms() As Boolean
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.LinkedToTerms
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Boolean = Me.ItemModel.LinkedToTerms
                ' The Boolean is written through ChangePropertyValue just like the numeric fields.
                If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.LinkedToTerms, value, nameof(Me.LinkedToTerms)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.LinkedToTerms))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.LinkedToTerms), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LinkedToTerms_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.LinkedToTerms), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.LinkedToTerms), "Linked To Terms")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property LinkedToTerms_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.LinkedToTerms))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The always-visible variant, so LinkedToTerms shows even when False.
                    Select Case Me.ViewMode
                        Case eViewMode.Editable
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LinkedToTerms_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.LinkedToTerms))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.LinkedToTerms_ToolTip), "Enter Linked To Terms")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Byte from tblConfiguration, so the installment count is limited to 0 through 255 by the
    ''' type.
    ''' </summary>
    <VSEditor("tblConfiguration", "MaxNumberOfMonthlyInstallments")>
    Public Property MaxNumberOfMonthlyInstallments() As Byte
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MaxNumberOfMonthlyInstallments
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Byte = Me.ItemModel.MaxNumberOfMonthlyInstallments
                ' ChangePropertyValue receives the Byte model field and the new value.
                If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.MaxNumberOfMonthlyInstallments, value, nameof(Me.MaxNumberOfMonthlyInstallments)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.MaxNumberOfMonthlyInstallments))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.MaxNumberOfMonthlyInstallments), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MaxNumberOfMonthlyInstallments_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.MaxNumberOfMonthlyInstallments), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.MaxNumberOfMonthlyInstallments), "Max Number Of Monthly Installments")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property MaxNumberOfMonthlyInstallments_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.MaxNumberOfMonthlyInstallments))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every view mode under Notspecified, including when the count is 0.
                    Select Case Me.ViewMode
                        Case eViewMode.Editable
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MaxNumberOfMonthlyInstallments_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.MaxNumberOfMonthlyInstallments))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.MaxNumberOfMonthlyInstallments_ToolTip), "Enter Max Number Of Monthly Installments")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Byte from tblConfiguration, with a design-mode value of 1 and the always-visible default.
    ''' </summary>
    <VSEditor("tblConfiguration", "MonthlyAdvancePaymentDays")>
    Public Property MonthlyAdvancePaymentDays() As Byte
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MonthlyAdvancePaymentDays
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Byte = Me.ItemModel.MonthlyAdvancePaymentDays
                ' The notification fires only on a True result; the modified flags follow
                ' regardless.
                If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.MonthlyAdvancePaymentDays, value, nameof(Me.MonthlyAdvancePaymentDays)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.MonthlyAdvancePaymentDays))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.MonthlyAdvancePaymentDays), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MonthlyAdvancePaymentDays_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.MonthlyAdvancePaymentDays), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.MonthlyAdvancePaymentDays), "Monthly Advance Payment Days")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property MonthlyAdvancePaymentDays_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.MonthlyAdvancePaymentDays))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty inner cases, so MonthlyAdvancePaymentDays is shown whatever its value.
                    Select Case Me.ViewMode
                        Case eViewMode.Editable
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MonthlyAdvancePaymentDays_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.MonthlyAdvancePaymentDays))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.MonthlyAdvancePaymentDays_ToolTip), "Enter Monthly Advance Payment Days")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer rather than Boolean despite holding an offer setting, so its _Visible rule uses the
    ''' zero test and not the always-visible variant.
    ''' </summary>
    <VSEditor("", "OfferInstallments")>
    Public Property OfferInstallments() As Integer
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.OfferInstallments
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = Me.ItemModel.OfferInstallments
                ' The Integer model field is updated through the shared helper.
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.OfferInstallments, value, nameof(Me.OfferInstallments)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.OfferInstallments))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.OfferInstallments), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property OfferInstallments_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.OfferInstallments), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.OfferInstallments), "Offer Installments")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.OfferInstallments))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' OfferInstallments 0 hides the field in Editable mode; 1 or any other
                        ' non-zero value shows it.
                        If Me.OfferInstallments = Nothing Then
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
    Public ReadOnly Property OfferInstallments_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.OfferInstallments))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.OfferInstallments_ToolTip), "Enter Offer Installments")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Boolean from tblActivityRate, with a design-mode value of False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public Property OfferTermBreakStart() As Boolean
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.OfferTermBreakStart
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Boolean = Me.ItemModel.OfferTermBreakStart
                ' The Boolean change notification is tied to ChangePropertyValue's result.
                If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.OfferTermBreakStart, value, nameof(Me.OfferTermBreakStart)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.OfferTermBreakStart))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.OfferTermBreakStart), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property OfferTermBreakStart_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.OfferTermBreakStart), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.OfferTermBreakStart), "Offer Term Break Start")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property OfferTermBreakStart_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.OfferTermBreakStart))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Always visible under Notspecified, regardless of the flag.
                    Select Case Me.ViewMode
                        Case eViewMode.Editable
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferTermBreakStart_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.OfferTermBreakStart))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.OfferTermBreakStart_ToolTip), "Enter Offer Term Break Start")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Currency text for OutstandingDebt. For example, -75.5 under en-US formats as ($75.50) on
    ''' .NET Framework and as -$75.50 on newer .NET runtimes, because the c specifier's negative
    ''' pattern comes from the culture data.
    ''' </summary>
    Public ReadOnly Property OutstandingDebt_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.OutstandingDebt), txt) = False Then
                txt = String.Format("{0:c}", Me.OutstandingDebt)
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Decimal with no table in its VSEditor attribute. It reads 0 without a model.
    ''' </summary>
    <VSEditor("", "OutstandingDebt")>
    Public Property OutstandingDebt() As Decimal
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.OutstandingDebt
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Decimal = Me.ItemModel.OutstandingDebt
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.OutstandingDebt, value, nameof(Me.OutstandingDebt)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.OutstandingDebt))
                    ' The currency text is refreshed with the amount.
                    Me.RaisePropertyChanged(nameof(Me.OutstandingDebt_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.OutstandingDebt), oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OutstandingDebt_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.OutstandingDebt), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.OutstandingDebt), "Outstanding Debt")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property OutstandingDebt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.OutstandingDebt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' A debt of exactly 0 hides the field in Editable mode; a negative or
                        ' positive amount shows it.
                        If Me.OutstandingDebt = 0 Then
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
    Public ReadOnly Property OutstandingDebt_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.OutstandingDebt))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.OutstandingDebt_ToolTip), "Enter Outstanding Debt")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' One-character string from tblRemission. Nothing is ignored, and a reported change also
    ''' refreshes RemissionType_Visible.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public Property RemissionType() As String
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return "(" & NameOf(Me.RemissionType) & " Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.RemissionType
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldvalue As String = Me.ItemModel.RemissionType
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.RemissionType, value, nameof(Me.RemissionType)) = True Then
                        Me.RaisePropertyChanged(nameof(Me.RemissionType))
                        ' RemissionType_Visible reads this value, so it is re-announced with the
                        ' change.
                        Me.RaisePropertyChanged(nameof(Me.RemissionType_Visible))
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(nameof(Me.RemissionType), oldvalue, True)
                End If
            End If

        End Set
    End Property
    Public ReadOnly Property RemissionType_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.RemissionType), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.RemissionType), "Remission Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property RemissionType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.RemissionType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' An empty or Nothing remission type hides the field in Editable mode.
                        If Me.RemissionType = "" Then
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
    Public ReadOnly Property RemissionType_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.RemissionType))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.RemissionType_ToolTip), "Enter Remission Type")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Plain {0} text for the nullable remission value. An unset value gives an empty string.
    ''' </summary>
    Public ReadOnly Property RemissionValue_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.RemissionValue), txt) = False Then
                txt = String.Format("{0}", Me.RemissionValue)
            End If
            Return txt
        End Get
    End Property
    ''' <summary>
    ''' Nullable Single from tblRemission. Nothing is kept as no value rather than 0.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public Property RemissionValue() As System.Nullable(Of Single)
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Passes Nothing through, so bindings see an unset remission as unset.
                If Me.ItemModel.RemissionValue Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.RemissionValue
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Single))
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As System.Nullable(Of Single) = Me.ItemModel.RemissionValue
                ' Nothing is accepted, so the remission value can be cleared while a model is
                ' present.
                If Me.ChangePropertyValue(Of System.Nullable(Of Single))(Me.ItemModel.RemissionValue, value, NameOf(Me.RemissionValue)) Then
                    Me.RaisePropertyChanged(NameOf(Me.RemissionValue))
                    Me.RaisePropertyChanged(NameOf(Me.RemissionValue_Formatted))
                    ' Formatted text and visibility both depend on this value, so both are
                    ' re-announced.
                    Me.RaisePropertyChanged(NameOf(Me.RemissionValue_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.RemissionValue), oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionValue_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(NameOf(Me.RemissionValue), label) = False Then
                label = XperiosLanguage.GetLanguageString(NameOf(Me.RemissionValue), "Remission Value")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' If the Text of a CheckBox is bound to a reference field, this property needs to reference the
    ''' parent field's ID to see if it has a value or null.  If it's null then the checkbox is unchecked, else
    ''' it can be checked.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' The Text of the Checkbox needs to be bound to the Reference TEXT field (such as SiteText).
    ''' The IsChecked property (on the checkbox) will then be bound to a function which references the
    ''' corresponding SiteID field to see if it has been set.  
    ''' Setting this property will cause the Visibility property to be checked.
    ''' </remarks>
    Public Property RemissionValue_IsChecked() As Boolean
        Get
            ' Checked whenever RemissionValue has a value, including 0.
            Return Me.RemissionValue.HasValue
        End Get
        Set(Value As Boolean)
            ' HasValue is read before the notifications and is passed as the old value to
            ' PropertyModified under RemissionValue_IsChecked.
            Dim oldvalueFieldHasValue As Boolean = Me.RemissionValue.HasValue
            Me.RaisePropertyChanged(NameOf(Me.RemissionValue_IsChecked))
            Me.RaisePropertyChanged(NameOf(Me.RemissionValue_Visible))
            Me.PropertyModified(NameOf(Me.RemissionValue_IsChecked), oldvalueFieldHasValue, True)
        End Set
    End Property

    Public ReadOnly Property RemissionValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.RemissionValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' Nullable comparison: no value yields Nothing, which If treats as False,
                        ' so an unset remission shows the field in Editable mode, while an
                        ' explicit 0 hides it.
                        If Me.RemissionValue = 0 Then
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
    Public ReadOnly Property RemissionValue_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(NameOf(Me.RemissionValue))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(Me.RemissionValue_ToolTip), "Enter Remission Value")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Plain formatting of the sibling discount. For example, 10 shows as 10 and 7.5 as 7.5 under
    ''' en-US.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.SiblingDiscount), txt) = False Then
                txt = String.Format("{0}", Me.SiblingDiscount)
            End If
            Return txt
        End Get
    End Property

    ''' <summary>
    ''' Single from tblConfiguration. Its setter refreshes the formatted text but not the
    ''' visibility.
    ''' </summary>
    <VSEditor("tblConfiguration", "SiblingDiscount")>
    Public Property SiblingDiscount() As Single
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.SiblingDiscount
            Else
                Return Nothing
            End If
        End Get
        Set(value As Single)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Single = Me.ItemModel.SiblingDiscount
                If Me.ChangePropertyValue(Of Single)(Me.ItemModel.SiblingDiscount, value, nameof(Me.SiblingDiscount)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.SiblingDiscount))
                    ' Keeps SiblingDiscount_Formatted current whenever a change is reported.
                    Me.RaisePropertyChanged(nameof(Me.SiblingDiscount_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.SiblingDiscount), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SiblingDiscount_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.SiblingDiscount), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.SiblingDiscount), "Sibling Discount")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SiblingDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' A zero sibling discount hides the field in Editable mode.
                        If Me.SiblingDiscount = Nothing Then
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
    Public ReadOnly Property SiblingDiscount_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.SiblingDiscount))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.SiblingDiscount_ToolTip), "Enter Sibling Discount")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' One-character string from tblConfiguration. Nothing is ignored on assignment.
    ''' </summary>
    <VSEditor("tblConfiguration", "SiblingDiscountType", MaxLength:=1)>
    Public Property SiblingDiscountType() As String
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return "(" & NameOf(Me.SiblingDiscountType) & " Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.SiblingDiscountType
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldvalue As String = Me.ItemModel.SiblingDiscountType
                    ' ChangePropertyValue decides whether the SiblingDiscountType notification
                    ' fires.
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.SiblingDiscountType, value, nameof(Me.SiblingDiscountType)) = True Then
                        Me.RaisePropertyChanged(nameof(Me.SiblingDiscountType))
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(nameof(Me.SiblingDiscountType), oldvalue, True)
                End If
            End If

        End Set
    End Property
    Public ReadOnly Property SiblingDiscountType_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.SiblingDiscountType), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.SiblingDiscountType), "Sibling Discount Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SiblingDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' An empty type hides the field in Editable mode.
                        If Me.SiblingDiscountType = "" Then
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
    Public ReadOnly Property SiblingDiscountType_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.SiblingDiscountType))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.SiblingDiscountType_ToolTip), "Enter Sibling Discount Type")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Integer from tblConfiguration, with a design-mode value of 1.
    ''' </summary>
    <VSEditor("tblConfiguration", "StartAcademicYearMonth")>
    Public Property StartAcademicYearMonth() As Integer
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.StartAcademicYearMonth
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Integer = Me.ItemModel.StartAcademicYearMonth
                ' The Integer model field is updated through the shared helper.
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.StartAcademicYearMonth, value, nameof(Me.StartAcademicYearMonth)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.StartAcademicYearMonth))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.StartAcademicYearMonth), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StartAcademicYearMonth_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.StartAcademicYearMonth), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.StartAcademicYearMonth), "Start Academic Year Month")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property StartAcademicYearMonth_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.StartAcademicYearMonth))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' A month value of 0 hides the field in Editable mode; 1 through 12 or any
                        ' other non-zero value shows it.
                        If Me.StartAcademicYearMonth = Nothing Then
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
    Public ReadOnly Property StartAcademicYearMonth_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.StartAcademicYearMonth))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.StartAcademicYearMonth_ToolTip), "Enter Start Academic Year Month")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' One-character string from tblSubsidy. Nothing is ignored, and a reported change also
    ''' refreshes SubsidyType_Visible.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public Property SubsidyType() As String
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return "(" & NameOf(Me.SubsidyType) & " Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.SubsidyType
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldvalue As String = Me.ItemModel.SubsidyType
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.SubsidyType, value, nameof(Me.SubsidyType)) = True Then
                        Me.RaisePropertyChanged(nameof(Me.SubsidyType))
                        ' SubsidyType_Visible tests this value, so it is announced together with
                        ' it.
                        Me.RaisePropertyChanged(nameof(Me.SubsidyType_Visible))
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(nameof(Me.SubsidyType), oldvalue, True)
                End If
            End If

        End Set
    End Property
    Public ReadOnly Property SubsidyType_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.SubsidyType), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.SubsidyType), "Subsidy Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property SubsidyType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SubsidyType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' Nothing or an empty string hides the subsidy type in Editable mode.
                        If Me.SubsidyType = "" Then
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
    Public ReadOnly Property SubsidyType_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.SubsidyType))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.SubsidyType_ToolTip), "Enter Subsidy Type")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Plain {0} text for the nullable subsidy value. An unset value renders as an empty string.
    ''' </summary>
    Public ReadOnly Property SubsidyValue_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.SubsidyValue), txt) = False Then
                txt = String.Format("{0}", Me.SubsidyValue)
            End If
            Return txt
        End Get
    End Property
    ''' <summary>
    ''' Nullable Single from tblSubsidy, following the same shape as DiscountCodeValue and
    ''' RemissionValue.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public Property SubsidyValue() As System.Nullable(Of Single)
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Keeps an unset subsidy as Nothing instead of 0.
                If Me.ItemModel.SubsidyValue Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.SubsidyValue
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Single))
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As System.Nullable(Of Single) = Me.ItemModel.SubsidyValue
                ' Nothing is a valid assignment, so the subsidy can be cleared.
                If Me.ChangePropertyValue(Of System.Nullable(Of Single))(Me.ItemModel.SubsidyValue, value, NameOf(Me.SubsidyValue)) Then
                    Me.RaisePropertyChanged(NameOf(Me.SubsidyValue))
                    Me.RaisePropertyChanged(NameOf(Me.SubsidyValue_Formatted))
                    ' Refreshes the formatted text and the visibility that derive from
                    ' SubsidyValue.
                    Me.RaisePropertyChanged(NameOf(Me.SubsidyValue_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.SubsidyValue), oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SubsidyValue_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(NameOf(Me.SubsidyValue), label) = False Then
                label = XperiosLanguage.GetLanguageString(NameOf(Me.SubsidyValue), "Subsidy Value")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' If the Text of a CheckBox is bound to a reference field, this property needs to reference the
    ''' parent field's ID to see if it has a value or null.  If it's null then the checkbox is unchecked, else
    ''' it can be checked.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' The Text of the Checkbox needs to be bound to the Reference TEXT field (such as SiteText).
    ''' The IsChecked property (on the checkbox) will then be bound to a function which references the
    ''' corresponding SiteID field to see if it has been set.  
    ''' Setting this property will cause the Visibility property to be checked.
    ''' </remarks>
    Public Property SubsidyValue_IsChecked() As Boolean
        Get
            ' Checked when SubsidyValue has a value; 0 counts as set.
            Return Me.SubsidyValue.HasValue
        End Get
        Set(Value As Boolean)
            ' The current HasValue becomes the old value recorded by PropertyModified under
            ' SubsidyValue_IsChecked.
            Dim oldvalueFieldHasValue As Boolean = Me.SubsidyValue.HasValue
            Me.RaisePropertyChanged(NameOf(Me.SubsidyValue_IsChecked))
            Me.RaisePropertyChanged(NameOf(Me.SubsidyValue_Visible))
            Me.PropertyModified(NameOf(Me.SubsidyValue_IsChecked), oldvalueFieldHasValue, True)
        End Set
    End Property

    Public ReadOnly Property SubsidyValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SubsidyValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' No value gives a Nothing comparison, treated as False, so the field
                        ' shows. In Editable mode only an explicit 0 hides it.
                        If Me.SubsidyValue = 0 Then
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
    Public ReadOnly Property SubsidyValue_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(NameOf(Me.SubsidyValue))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(Me.SubsidyValue_ToolTip), "Enter Subsidy Value")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Byte from tblConfiguration, with the always-visible default rule.
    ''' </summary>
    <VSEditor("tblConfiguration", "TermlyAdvancePaymentDays")>
    Public Property TermlyAdvancePaymentDays() As Byte
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TermlyAdvancePaymentDays
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Byte = Me.ItemModel.TermlyAdvancePaymentDays
                ' The notification is raised only on a True result.
                If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.TermlyAdvancePaymentDays, value, nameof(Me.TermlyAdvancePaymentDays)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.TermlyAdvancePaymentDays))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.TermlyAdvancePaymentDays), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermlyAdvancePaymentDays_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.TermlyAdvancePaymentDays), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.TermlyAdvancePaymentDays), "Termly Advance Payment Days")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TermlyAdvancePaymentDays_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TermlyAdvancePaymentDays))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty inner cases, so TermlyAdvancePaymentDays shows in every view mode.
                    Select Case Me.ViewMode
                        Case eViewMode.Editable
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TermlyAdvancePaymentDays_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.TermlyAdvancePaymentDays))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.TermlyAdvancePaymentDays_ToolTip), "Enter Termly Advance Payment Days")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Boolean from tblConfiguration. It is False without a model and in design mode.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseVAT")>
    Public Property UseVAT() As Boolean
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.UseVAT
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As Boolean = Me.ItemModel.UseVAT
                ' A reported change raises the UseVAT notification; the flags below follow either
                ' way.
                If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.UseVAT, value, nameof(Me.UseVAT)) = True Then
                    Me.RaisePropertyChanged(nameof(Me.UseVAT))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(nameof(Me.UseVAT), oldvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseVAT_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(nameof(Me.UseVAT), label) = False Then
                label = XperiosLanguage.GetLanguageString(nameof(Me.UseVAT), "Use VAT")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property UseVAT_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.UseVAT))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' UseVAT is always shown under Notspecified, so a False value stays visible
                    ' for editing.
                    Select Case Me.ViewMode
                        Case eViewMode.Editable
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property UseVAT_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(nameof(Me.UseVAT))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(nameof(Me.UseVAT_ToolTip), "Enter Use VAT")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' Plain {0} text for the nullable VAT rate. An unset rate renders as an empty string, and 20
    ''' renders as 20.
    ''' </summary>
    Public ReadOnly Property VATRate_Formatted() As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue(NameOf(Me.VATRate), txt) = False Then
                txt = String.Format("{0}", Me.VATRate)
            End If
            Return txt
        End Get
    End Property
    ''' <summary>
    ''' Nullable Single from tblVATCode. Nothing means no rate is set.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public Property VATRate() As System.Nullable(Of Single)
        Get
            'DO NOT REMOVE "_Designmode" - if you remove this, the designer will not work
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                ' Passes Nothing through unchanged, so an unset rate is not shown as 0.
                If Me.ItemModel.VATRate Is Nothing Then
                    Return Nothing
                Else
                    Return Me.ItemModel.VATRate
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Single))
            If Me.ItemModel IsNot Nothing Then
                Dim oldvalue As System.Nullable(Of Single) = Me.ItemModel.VATRate
                ' A Nothing value is accepted, so the rate can be cleared.
                If Me.ChangePropertyValue(Of System.Nullable(Of Single))(Me.ItemModel.VATRate, value, NameOf(Me.VATRate)) Then
                    Me.RaisePropertyChanged(NameOf(Me.VATRate))
                    Me.RaisePropertyChanged(NameOf(Me.VATRate_Formatted))
                    ' Both the formatted text and the visibility derive from VATRate, so both are
                    ' re-announced.
                    Me.RaisePropertyChanged(NameOf(Me.VATRate_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(NameOf(Me.VATRate), oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc(NameOf(Me.VATRate), label) = False Then
                label = XperiosLanguage.GetLanguageString(NameOf(Me.VATRate), "VATRate")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' If the Text of a CheckBox is bound to a reference field, this property needs to reference the
    ''' parent field's ID to see if it has a value or null.  If it's null then the checkbox is unchecked, else
    ''' it can be checked.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' The Text of the Checkbox needs to be bound to the Reference TEXT field (such as SiteText).
    ''' The IsChecked property (on the checkbox) will then be bound to a function which references the
    ''' corresponding SiteID field to see if it has been set.  
    ''' Setting this property will cause the Visibility property to be checked.
    ''' </remarks>
    Public Property VATRate_IsChecked() As Boolean
        Get
            ' Checked when VATRate has a value; a rate of 0 still reads as checked.
            Return Me.VATRate.HasValue
        End Get
        Set(Value As Boolean)
            ' The prior HasValue is kept for the PropertyModified call under VATRate_IsChecked.
            Dim oldvalueFieldHasValue As Boolean = Me.VATRate.HasValue
            Me.RaisePropertyChanged(NameOf(Me.VATRate_IsChecked))
            Me.RaisePropertyChanged(NameOf(Me.VATRate_Visible))
            Me.PropertyModified(NameOf(Me.VATRate_IsChecked), oldvalueFieldHasValue, True)
        End Set
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Editable Then
                        ' In Editable mode an unset rate makes this comparison Nothing, so the
                        ' field is shown, while an explicit 0 hides it.
                        If Me.VATRate = 0 Then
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
    Public ReadOnly Property VATRate_ToolTip() As String
        Get
            Dim toolTipText As String = Me.UserDefinedToolTip(NameOf(Me.VATRate))
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString(NameOf(Me.VATRate_ToolTip), "Enter VATRate")
            End If
            Return toolTipText
        End Get
    End Property

#End Region

#Region "Foreign Key Properties"

    ''' <summary>
    ''' Backing field for the first of six child collections. It starts as Nothing and is changed
    ''' only through the property below.
    ''' </summary>
    Private m_TuitionApplicant_FeeCalculation_TermNoViewModelCollection As TuitionApplicant_FeeCalculation_TermNoViewModelCollection
    Public Property TuitionApplicant_FeeCalculation_TermNoViewModelCollection() As TuitionApplicant_FeeCalculation_TermNoViewModelCollection
        Get
            Return Me.m_TuitionApplicant_FeeCalculation_TermNoViewModelCollection
        End Get
        Set(value As TuitionApplicant_FeeCalculation_TermNoViewModelCollection)
            ' ChangePropertyValue receives an empty property name here, and the notification is
            ' raised separately under the real name. Unlike the field setters, assigning a
            ' collection marks neither the item nor its parent as modified.
            If Me.ChangePropertyValue(Of TuitionApplicant_FeeCalculation_TermNoViewModelCollection)(Me.m_TuitionApplicant_FeeCalculation_TermNoViewModelCollection, value, "") = True Then
                Me.RaisePropertyChanged(NameOf(Me.TuitionApplicant_FeeCalculation_TermNoViewModelCollection))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing field for the StartDateTime child collection, assigned in the same way as the TermNo
    ''' collection.
    ''' </summary>
    Private m_TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection As TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection
    Public Property TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection() As TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection
        Get
            Return Me.m_TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection
        End Get
        Set(value As TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection)
            ' Same empty-name change call, with the notification raised under the property's own
            ' name.
            If Me.ChangePropertyValue(Of TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection)(Me.m_TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection, value, "") = True Then
                Me.RaisePropertyChanged(NameOf(Me.TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing field for the SiblingActivity child collection.
    ''' </summary>
    Private m_TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection As TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection
    Public Property TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection() As TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection
        Get
            Return Me.m_TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection
        End Get
        Set(value As TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection)
            ' Replacing the collection raises one notification and sets no modified flags.
            If Me.ChangePropertyValue(Of TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection)(Me.m_TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection, value, "") = True Then
                Me.RaisePropertyChanged(NameOf(Me.TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing field for the ActivityNo child collection.
    ''' </summary>
    Private m_TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection As TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection
    Public Property TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection() As TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection
        Get
            Return Me.m_TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection
        End Get
        Set(value As TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection)
            ' The notification fires only when ChangePropertyValue reports that a different
            ' collection was stored.
            If Me.ChangePropertyValue(Of TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection)(Me.m_TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection, value, "") = True Then
                Me.RaisePropertyChanged(NameOf(Me.TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing field for the PaymentSchedule child collection.
    ''' </summary>
    Private m_TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection As TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection
    Public Property TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection() As TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection
        Get
            Return Me.m_TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection
        End Get
        Set(value As TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection)
            ' Assigning this collection leaves Modified and PropertyModified untouched.
            If Me.ChangePropertyValue(Of TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection)(Me.m_TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection, value, "") = True Then
                Me.RaisePropertyChanged(NameOf(Me.TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing field for the ServiceTypeCategory child collection, the last of the six.
    ''' </summary>
    Private m_TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection As TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection
    Public Property TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection() As TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection
        Get
            Return Me.m_TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection
        End Get
        Set(value As TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection)
            ' Same pattern as the other child collections: an empty name to the change helper,
            ' then a notification under the real name.
            If Me.ChangePropertyValue(Of TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection)(Me.m_TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection, value, "") = True Then
                Me.RaisePropertyChanged(NameOf(Me.TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection))
            End If
        End Set
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Delegates to the parent collection, so the items of one collection share that collection's
    ''' RootViewModel. An item with no stored parent, as in design mode, returns Nothing instead of
    ''' failing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property

End Class
