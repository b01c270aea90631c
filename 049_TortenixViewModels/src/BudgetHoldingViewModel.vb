' Presents one budget holding record to bindings and lets it be edited. Each field getter returns
' a placeholder in design mode, then the value from the loaded ItemModel, then the value from the
' lookup row in LKBudgetHoldingViewModel, and otherwise Nothing. The field setters write into
' ItemModel, raise change notifications, mark the model modified, flag either the parent
' collection or the item itself, and pass the previous value to PropertyModified. Companion
' _Label, _Visible, _ToolTip and _Formatted properties ask the user-code hooks first and then fall
' back to fixed text or rules, while each _IsChecked getter maps a tick box onto whether an
' optional field has a value. GetItem fills ItemModel through BudgetHoldingProxy, and Save sends
' it back through a chain of checks and hooks.
Imports System
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Linq
Imports System.Threading.Tasks

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Imports Zendevio.ViewModels

<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Microsoft.CodeAnalysis.VisualBasic.Analyzers.MicrosoftCodeAnalysisVisualBasicAnalyzers", "CA1001")>
Partial Public Class BudgetHoldingViewModel
    Inherits ListModifyItemBaseViewModel

	'''<summary>
	'''Get a reference to the parent collection view model
	'''</summary>
	Public Property ParentCollection As BudgetHoldingViewModelCollection
		Get
			Return m_ParentCollection
		End Get
		Set
			' ChangePropertyValue is called without a name here, and the change is raised by name
			' only when it reports one.
			If ChangePropertyValue(Of BudgetHoldingViewModelCollection)(m_ParentCollection, Value) Then
				RaisePropertyChanged("ParentCollection")
				' ParentListCollection is given the same collection, but only when
				' ChangePropertyValue reports a change, so it stays in step with this property.
				ParentListCollection = Value
			End If
		End Set
	End Property
	''' <summary>
	''' Backing field for ParentCollection. Nothing means a standalone view model: GetItem then
	''' loads lookups itself, and both parent view model properties return Nothing.
	''' </summary>
	Private m_ParentCollection As BudgetHoldingViewModelCollection

    ''' <summary>
    ''' Typed view of ItemModelBase. Every field getter prefers it over the lookup row, and every
    ''' field setter writes into it without checking it for Nothing.
    ''' </summary>
    Public Property ItemModel() As BudgetHoldingModel
        Get
            ' CType throws InvalidCastException if ItemModelBase holds another model type, and
            ' passes Nothing through.
            Return CType(Me.ItemModelBase, BudgetHoldingModel)
        End Get
        Set(ByVal value As BudgetHoldingModel)
            ' Assigning Nothing here makes the field getters fall back to the lookup row again.
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Key of the record. Like every field below, it is read in a fixed order: design-mode
    ''' placeholder, then the loaded model, then the lookup row, then a default.
    ''' </summary>
    <VSEditor("tblBudgetHolding", "BudgetHolding")>
    Public Property BudgetHolding() As Guid
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.BudgetHolding
            ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
                ' The lookup row keeps this record's key under "ID", not under the property name.
                Return LKBudgetHoldingViewModel.GetValue(Of Guid)("ID")
            Else
                ' Guid is a value type, so Nothing here becomes the default Guid and never a null
                ' reference.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Precondition: ItemModel must be loaded. The setter has no fallback and throws
            ' NullReferenceException otherwise; the old value is read before the change.
            Dim oldValue As Guid = ItemModel.BudgetHolding
            ' The model's field, the new value and the property name go to ChangePropertyValue,
            ' and PropertyChanged is raised only when it returns True.
            If Me.ChangePropertyValue(Of Guid)(ItemModel.BudgetHolding, value, "BudgetHolding") Then Me.RaisePropertyChanged("BudgetHolding")

            ' The model is marked on every assignment, so assigning the current key again still
            ' marks it.
            ItemModel.MarkAsModified()
            ' In this class, either the parent collection or this item is flagged, never both.
            ' This runs even when the value did not change.
            If Me.Attached Then
                ' An attached item reports edits to its collection. With Attach True, the
                ' constructor has already needed a parent for its Add, so ParentCollection is set
                ' here unless it was replaced later.
                ParentCollection.Modified = True
            Else
                Me.Modified = True
            End If
            ' PropertyModified receives the value read before the change.
            Me.PropertyModified(Of Guid)("BudgetHolding", oldValue)
        End Set
    End Property
    ''' <summary>
    ''' A label supplied by UserGetLabelDsc wins when that call returns True. Otherwise
    ''' GetTextString is asked for the key, with "Budget Holding" as its fallback text. Every _Label
    ''' property below has this shape.
    ''' </summary>
    Public ReadOnly Property BudgetHolding_Label() As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("BudgetHolding", value) = False Then
                value = GetTextString("BudgetHolding", "Budget Holding")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility decides first. Hidden and Visible are final, NotSet falls through to
    ''' a view-mode rule, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property BudgetHolding_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BudgetHolding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' For the key, both view modes give True, so with NotSet it is always shown.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' In Visual Basic, Nothing compares equal to "", so a user hook that returns Nothing also gets
    ''' the fixed "Enter BudgetHolding" prompt.
    ''' </summary>
    Public ReadOnly Property BudgetHolding_ToolTip() As String
        Get
            Dim value As String = Me.UserDefinedToolTip("BudgetHolding")
            If value = "" Then value = "Enter BudgetHolding"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Ledger uses the same getter and setter steps as BudgetHolding, but the lookup row keeps it
    ''' under its own name.
    ''' </summary>
    <VSEditor("tblBudgetHolding", "Ledger")>
    Public Property Ledger() As Guid
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.Ledger
            ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
                Return LKBudgetHoldingViewModel.GetValue(Of Guid)("Ledger")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Like every field setter here, this one reads ItemModel before anything else and so
            ' needs a loaded model.
            Dim oldValue As Guid = ItemModel.Ledger
            If Me.ChangePropertyValue(Of Guid)(ItemModel.Ledger, value, "Ledger") Then Me.RaisePropertyChanged("Ledger")

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            Else
                Me.Modified = True
            End If
            ' PropertyModified runs last, after the model mark and the Modified flag are set, and
            ' it gets the pre-change ledger.
            Me.PropertyModified(Of Guid)("Ledger", oldValue)
        End Set
    End Property
    Public ReadOnly Property Ledger_Label() As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Ledger", value) = False Then
                value = GetTextString("Ledger", "Ledger")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same rule as BudgetHolding_Visible: with NotSet, the ledger is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Ledger_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Ledger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Ledger_ToolTip() As String
        Get
            Dim value As String = Me.UserDefinedToolTip("Ledger")
            If value = "" Then value = "Enter Ledger"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Optional reference. An unset activity is an empty Nullable, and the IsChecked and Visible
    ''' companions below depend on HasValue.
    ''' </summary>
    <VSEditor("tblBudgetHolding", "Activity")>
    Public Property Activity() As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Both branches give the model's own value, so an unset activity comes back as an
                ' empty Nullable.
                If ItemModel.Activity.HasValue Then
                    Return ItemModel.Activity
                Else
                    Return Nothing
                End If
            ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
                ' The lookup value is requested as Nullable(Of Guid), matching the type of this
                ' property.
                Return LKBudgetHoldingViewModel.GetValue(Of Nullable(Of Guid))("Activity")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Unlike Description and Notes, this setter does not filter out Nothing; assigning it
            ' clears the activity and still runs the modification steps.
            Dim oldValue As Nullable(Of Guid) = ItemModel.Activity
            If Me.ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.Activity, value, "Activity") Then Me.RaisePropertyChanged("Activity")

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            Else
                Me.Modified = True
            End If
            Me.PropertyModified(Of Nullable(Of Guid))("Activity", oldValue)
        End Set
    End Property
    Public ReadOnly Property Activity_Label() As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Activity", value) = False Then
                value = GetTextString("Activity", "Activity")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Drives the tick box for the optional activity. The getter is read again after each
    ''' notification that the setter raises.
    ''' </summary>
    Public Property Activity_IsChecked() As Boolean
        Get
            Return Activity.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Ticking picks the first available activity and unticking clears it. The state itself
            ' is only Activity.HasValue.
            Dim oldValue As Boolean = Activity.HasValue
            If value = False Then
                ' Unticking goes through the Activity setter, so the model mark, the Modified flag
                ' and PropertyModified for "Activity" all happen as for any edit.
                Activity = Nothing
            Else
                ' With no activities defined, a message is shown and Activity stays unset, so the
                ' box reads unticked again after the notifications below.
                If AvailableActivityLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & Activity_Label, "No 'Activitys' found. Please close this form and define at least one 'Activity' in order to select this option")
				Else
                    ' When entries exist, index 0 is the one chosen, so the order of
                    ' AvailableActivityLK decides the default activity.
                    Activity_ActivityLK = AvailableActivityLK(0)
                    RaisePropertyChanged("Activity_ActivityLK")
                End If
            End If
            ' Activity_Visible is raised as well, because in Data view its result depends on
            ' Activity.HasValue, which the tick may have changed.
            RaisePropertyChanged("Activity_IsChecked")
            RaisePropertyChanged("Activity_Visible")
            ' oldValue is the state before the tick, even when the tick could not be honoured.
            PropertyModified(Of Boolean)("Activity_IsChecked", oldValue)
        End Set
    End Property
    Public ReadOnly Property Activity_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' In Data view the activity shows only when one is set.
                        Return (Activity.HasValue)
                    Else
                        ' Outside Data view, an unset activity is still shown.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Activity_ToolTip() As String
        Get
            Dim value As String = Me.UserDefinedToolTip("Activity")
            If value = "" Then value = "Enter Activity"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Optional reference, handled exactly like Activity: empty Nullable when unset, set through
    ''' the setter or the tick box.
    ''' </summary>
    <VSEditor("tblBudgetHolding", "CostCentre")>
    Public Property CostCentre() As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.CostCentre.HasValue Then
                    Return ItemModel.CostCentre
                Else
                    Return Nothing
                End If
            ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
                Return LKBudgetHoldingViewModel.GetValue(Of Nullable(Of Guid))("CostCentre")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            Dim oldValue As Nullable(Of Guid) = ItemModel.CostCentre
            ' As with Activity, Nothing is accepted and clears the cost centre.
            If Me.ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.CostCentre, value, "CostCentre") Then Me.RaisePropertyChanged("CostCentre")

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            Else
                Me.Modified = True
            End If
            Me.PropertyModified(Of Nullable(Of Guid))("CostCentre", oldValue)
        End Set
    End Property
    Public ReadOnly Property CostCentre_Label() As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("CostCentre", value) = False Then
                value = GetTextString("CostCentre", "Cost Centre")
            End If
            Return value
        End Get
    End Property
    Public Property CostCentre_IsChecked() As Boolean
        Get
            Return CostCentre.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = CostCentre.HasValue
            If value = False Then
                ' Unticking clears the value through the CostCentre setter, which marks the model
                ' and sets the Modified flag.
                CostCentre = Nothing
            Else
                ' Same rule for the cost centre: an empty list gives a message and leaves the
                ' value unset.
                If AvailableCostCentreLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & CostCentre_Label, "No 'CostCentres' found. Please close this form and define at least one 'CostCentre' in order to select this option")
				Else
                    ' The first available cost centre becomes the default choice.
                    CostCentre_CostCentreLK = AvailableCostCentreLK(0)
                    RaisePropertyChanged("CostCentre_CostCentreLK")
                End If
            End If
            ' Visibility is raised as well, because in Data view it follows CostCentre.HasValue.
            RaisePropertyChanged("CostCentre_IsChecked")
            RaisePropertyChanged("CostCentre_Visible")
            PropertyModified(Of Boolean)("CostCentre_IsChecked", oldValue)
        End Set
    End Property
    Public ReadOnly Property CostCentre_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CostCentre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' With NotSet in Data view, an unset cost centre is hidden; other view
                        ' modes always show it.
                        Return (CostCentre.HasValue)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CostCentre_ToolTip() As String
        Get
            Dim value As String = Me.UserDefinedToolTip("CostCentre")
            If value = "" Then value = "Enter CostCentre"
            Return value
        End Get
    End Property

    <VSEditor("tblBudgetHolding", "LevyCategory")>
    Public ReadOnly Property LevyCategory() As String
        Get
            ' LevyCategory is read-only here, with no setter and no tick box.
            If Bootstrapper.isDesignMode = True Then Return "(LevyCategory Value)"
            If ItemModel IsNot Nothing Then
                ' Returned as stored, which may be Nothing; LevyCategory_Visible below treats that
                ' the same as an empty string.
                Return ItemModel.LevyCategory
            ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
                Return LKBudgetHoldingViewModel.GetValue(Of String)("LevyCategory")
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property LevyCategory_Label() As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("LevyCategory", value) = False Then
                value = GetTextString("LevyCategory", "Levy Category")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' The levy category follows the shared visibility rule, with the text test used for Data view.
    ''' </summary>
    Public ReadOnly Property LevyCategory_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LevyCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' Nothing equals "" in Visual Basic, so a missing levy category is hidden
                        ' in Data view.
                        Return (LevyCategory <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LevyCategory_ToolTip() As String
        Get
            Dim value As String = Me.UserDefinedToolTip("LevyCategory")
            If value = "" Then value = "Enter LevyCategory"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Optional amount. An empty Nullable means no debit, which differs from a debit of 0.
    ''' </summary>
    <VSEditor("tblBudgetHolding", "Debit")>
    Public Property Debit() As Nullable(Of Decimal)
        Get
            ' In design mode, an amount of 1 is shown.
            If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
            If ItemModel IsNot Nothing Then
                If ItemModel.Debit.HasValue Then
                    Return ItemModel.Debit
                Else
                    Return Nothing
                End If
            ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
                Return LKBudgetHoldingViewModel.GetValue(Of Nullable(Of Decimal))("Debit")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            Dim oldValue As Nullable(Of Decimal) = ItemModel.Debit
            ' Debit_Formatted is raised along with Debit, because its text is computed from Debit
            ' on every read.
            If Me.ChangePropertyValue(Of Nullable(Of Decimal))(ItemModel.Debit, value, "Debit") Then
                Me.RaisePropertyChanged("Debit")
                Me.RaisePropertyChanged("Debit_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            Else
                Me.Modified = True
            End If
            ' The pre-change amount goes to PropertyModified even when ChangePropertyValue
            ' reported no change.
            Me.PropertyModified(Of Nullable(Of Decimal))("Debit", oldValue)
        End Set
    End Property
    ''' <summary>
    ''' Read-only text for the debit: user formatting first, otherwise the current culture's
    ''' currency format. Under en-US, a debit of 1234.5 reads "$1,234.50".
    ''' </summary>
    Public ReadOnly Property Debit_Formatted() As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("Debit", value) = False Then
                ' With no debit, the boxed Nullable is null and {0:c} gives an empty string rather
                ' than a zero amount.
                value = String.Format("{0:c}", Debit)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Debit_Label() As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debit", value) = False Then
                value = GetTextString("Debit", "Debit")
            End If
            Return value
        End Get
    End Property
    Public Property Debit_IsChecked() As Boolean
        Get
            Return Debit.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Debit.HasValue
            If value = False Then
                ' Unticking clears the debit through its setter, which raises Debit and
                ' Debit_Formatted when there was a value.
                Debit = Nothing
            Else
                ' Ticking sets 0, not Nothing, so a zero debit still counts as present and stays
                ' visible in Data view.
                Debit = 0
            End If
            RaisePropertyChanged("Debit_IsChecked")
            RaisePropertyChanged("Debit_Visible")
            PropertyModified(Of Boolean)("Debit_IsChecked", oldValue)
        End Set
    End Property
    ''' <summary>
    ''' With NotSet, every view mode except Data shows the debit, set or not.
    ''' </summary>
    Public ReadOnly Property Debit_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' In Data view the debit shows whenever it has a value, including 0.
                        Return (Debit.HasValue)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debit_ToolTip() As String
        Get
            Dim value As String = Me.UserDefinedToolTip("Debit")
            If value = "" Then value = "Enter Debit"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Optional amount handled like Debit, with its own formatted text and tick box.
    ''' </summary>
    <VSEditor("tblBudgetHolding", "Credit")>
    Public Property Credit() As Nullable(Of Decimal)
        Get
            If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
            If ItemModel IsNot Nothing Then
                If ItemModel.Credit.HasValue Then
                    Return ItemModel.Credit
                Else
                    Return Nothing
                End If
            ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
                Return LKBudgetHoldingViewModel.GetValue(Of Nullable(Of Decimal))("Credit")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            Dim oldValue As Nullable(Of Decimal) = ItemModel.Credit
            ' Credit_Formatted is raised only when ChangePropertyValue reports a change, because
            ' its text is derived from Credit.
            If Me.ChangePropertyValue(Of Nullable(Of Decimal))(ItemModel.Credit, value, "Credit") Then
                Me.RaisePropertyChanged("Credit")
                Me.RaisePropertyChanged("Credit_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            Else
                Me.Modified = True
            End If
            Me.PropertyModified(Of Nullable(Of Decimal))("Credit", oldValue)
        End Set
    End Property
    Public ReadOnly Property Credit_Formatted() As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("Credit", value) = False Then
                ' Same formatting rule as Debit_Formatted. A credit of 0, as set by ticking, reads
                ' "$0.00" under en-US.
                value = String.Format("{0:c}", Credit)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Credit_Label() As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Credit", value) = False Then
                value = GetTextString("Credit", "Credit")
            End If
            Return value
        End Get
    End Property
    Public Property Credit_IsChecked() As Boolean
        Get
            Return Credit.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Credit.HasValue
            If value = False Then
                ' Unticking assigns Nothing through the Credit setter, so the box reads unticked
                ' once Credit_IsChecked is raised.
                Credit = Nothing
            Else
                ' Ticking gives a credit of 0, which is distinct from no credit.
                Credit = 0
            End If
            RaisePropertyChanged("Credit_IsChecked")
            RaisePropertyChanged("Credit_Visible")
            PropertyModified(Of Boolean)("Credit_IsChecked", oldValue)
        End Set
    End Property
    Public ReadOnly Property Credit_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Credit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        Return (Credit.HasValue)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Credit_ToolTip() As String
        Get
            Dim value As String = Me.UserDefinedToolTip("Credit")
            If value = "" Then value = "Enter Credit"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Unlike Debit_Formatted and Credit_Formatted, this text is writable. The text is parsed and
    ''' passed through the ConfirmedSpend setter, so the usual notifications and change flags apply;
    ''' under en-US, entering "1250.75" stores 1250.75.
    ''' </summary>
    Public Property ConfirmedSpend_Formatted() As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("ConfirmedSpend", value) = False Then
                value = String.Format("{0:c}", ConfirmedSpend)
            End If
            Return value
        End Get
        Set(ByVal value As String)
            ' CDec parses with the current culture and returns a Decimal, never Nothing, so this
            ' setter cannot clear the spend. Text it cannot parse throws InvalidCastException.
            Me.ConfirmedSpend = CDec(value)
        End Set
    End Property

    ''' <summary>
    ''' Optional amount whose text form can also be edited through ConfirmedSpend_Formatted.
    ''' </summary>
    <VSEditor("tblBudgetHolding", "ConfirmedSpend")>
    Public Property ConfirmedSpend() As Nullable(Of Decimal)
        Get
            If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
            If ItemModel IsNot Nothing Then
                If ItemModel.ConfirmedSpend.HasValue Then
                    Return ItemModel.ConfirmedSpend
                Else
                    Return Nothing
                End If
            ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
                Return LKBudgetHoldingViewModel.GetValue(Of Nullable(Of Decimal))("ConfirmedSpend")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            Dim oldValue As Nullable(Of Decimal) = ItemModel.ConfirmedSpend
            ' Raising ConfirmedSpend_Formatted here keeps the text field in step, whether the edit
            ' came from the number or from the text.
            If Me.ChangePropertyValue(Of Nullable(Of Decimal))(ItemModel.ConfirmedSpend, value, "ConfirmedSpend") Then
                Me.RaisePropertyChanged("ConfirmedSpend")
                Me.RaisePropertyChanged("ConfirmedSpend_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            Else
                Me.Modified = True
            End If
            ' The previous amount goes to PropertyModified, including when the edit came in as
            ' text.
            Me.PropertyModified(Of Nullable(Of Decimal))("ConfirmedSpend", oldValue)
        End Set
    End Property
    Public ReadOnly Property ConfirmedSpend_Label() As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("ConfirmedSpend", value) = False Then
                value = GetTextString("ConfirmedSpend", "Confirmed Spend")
            End If
            Return value
        End Get
    End Property
    Public Property ConfirmedSpend_IsChecked() As Boolean
        Get
            Return ConfirmedSpend.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ConfirmedSpend.HasValue
            If value = False Then
                ConfirmedSpend = Nothing
            Else
                ' Ticking sets the confirmed spend to 0, and unticking sets it to Nothing.
                ConfirmedSpend = 0
            End If
            RaisePropertyChanged("ConfirmedSpend_IsChecked")
            RaisePropertyChanged("ConfirmedSpend_Visible")
            PropertyModified(Of Boolean)("ConfirmedSpend_IsChecked", oldValue)
        End Set
    End Property
    ''' <summary>
    ''' With NotSet in Data view, the confirmed spend shows whenever it has a value, including 0.
    ''' </summary>
    Public ReadOnly Property ConfirmedSpend_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ConfirmedSpend")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        Return (ConfirmedSpend.HasValue)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ConfirmedSpend_ToolTip() As String
        Get
            Dim value As String = Me.UserDefinedToolTip("ConfirmedSpend")
            If value = "" Then value = "Enter ConfirmedSpend"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Text form of UnconfirmedSpend. Reading it uses user formatting first, then the culture
    ''' currency format; writing it parses the text into the amount.
    ''' </summary>
    Public Property UnconfirmedSpend_Formatted() As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("UnconfirmedSpend", value) = False Then
                value = String.Format("{0:c}", UnconfirmedSpend)
            End If
            Return value
        End Get
        Set(ByVal value As String)
            ' Same parsing rule as ConfirmedSpend_Formatted: the value can be set but never
            ' cleared through the text.
            Me.UnconfirmedSpend = CDec(value)
        End Set
    End Property

    ''' <summary>
    ''' Optional amount, handled like ConfirmedSpend.
    ''' </summary>
    <VSEditor("tblBudgetHolding", "UnconfirmedSpend")>
    Public Property UnconfirmedSpend() As Nullable(Of Decimal)
        Get
            If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
            If ItemModel IsNot Nothing Then
                If ItemModel.UnconfirmedSpend.HasValue Then
                    Return ItemModel.UnconfirmedSpend
                Else
                    Return Nothing
                End If
            ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
                Return LKBudgetHoldingViewModel.GetValue(Of Nullable(Of Decimal))("UnconfirmedSpend")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            Dim oldValue As Nullable(Of Decimal) = ItemModel.UnconfirmedSpend
            ' Both the amount and its formatted text are raised, but only on a reported change.
            If Me.ChangePropertyValue(Of Nullable(Of Decimal))(ItemModel.UnconfirmedSpend, value, "UnconfirmedSpend") Then
                Me.RaisePropertyChanged("UnconfirmedSpend")
                Me.RaisePropertyChanged("UnconfirmedSpend_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            Else
                Me.Modified = True
            End If
            Me.PropertyModified(Of Nullable(Of Decimal))("UnconfirmedSpend", oldValue)
        End Set
    End Property
    Public ReadOnly Property UnconfirmedSpend_Label() As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("UnconfirmedSpend", value) = False Then
                value = GetTextString("UnconfirmedSpend", "Unconfirmed Spend")
            End If
            Return value
        End Get
    End Property
    Public Property UnconfirmedSpend_IsChecked() As Boolean
        Get
            Return UnconfirmedSpend.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = UnconfirmedSpend.HasValue
            If value = False Then
                ' Unticking clears the amount through the setter, so the formatted text also
                ' becomes empty.
                UnconfirmedSpend = Nothing
            Else
                ' Ticking sets the unconfirmed spend to 0.
                UnconfirmedSpend = 0
            End If
            RaisePropertyChanged("UnconfirmedSpend_IsChecked")
            RaisePropertyChanged("UnconfirmedSpend_Visible")
            PropertyModified(Of Boolean)("UnconfirmedSpend_IsChecked", oldValue)
        End Set
    End Property
    Public ReadOnly Property UnconfirmedSpend_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("UnconfirmedSpend")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' With NotSet in Data view, the unconfirmed spend is shown only when it
                        ' has a value.
                        Return (UnconfirmedSpend.HasValue)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property UnconfirmedSpend_ToolTip() As String
        Get
            Dim value As String = Me.UserDefinedToolTip("UnconfirmedSpend")
            If value = "" Then value = "Enter UnconfirmedSpend"
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Read-only optional reference. This class only displays it; its tick box shows messages
    ''' instead of editing it.
    ''' </summary>
    <VSEditor("tblBudgetHolding", "SpendTypeID")>
    Public ReadOnly Property SpendTypeID() As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.SpendTypeID.HasValue Then
                    Return ItemModel.SpendTypeID
                Else
                    Return Nothing
                End If
            ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
                ' The lookup row is read under the same "SpendTypeID" name.
                Return LKBudgetHoldingViewModel.GetValue(Of Nullable(Of Guid))("SpendTypeID")
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property SpendTypeID_Label() As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("SpendTypeID", value) = False Then
                value = GetTextString("SpendTypeID", "Spend Type ID")
            End If
            Return value
        End Get
    End Property
    Public Property SpendTypeID_IsChecked() As Boolean
        Get
            Return SpendTypeID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = SpendTypeID.HasValue
            If value = False Then
				' SpendTypeID has no setter, so the tick box cannot change it: either way only a
				' message is shown.
				BaseViewModel.DisplayMessage("Set '" & SpendTypeID_Label & "' " & ", Value", "Set 'StoredProcedureParamValue' to clear Value")
            Else
                ' Both branches show the same title, built from the current label; only the
                ' message text differs.
                BaseViewModel.DisplayMessage("Set '" & SpendTypeID_Label & "' " & ", Value", "Set 'StoredProcedureParamValue' to set Value")
            End If
            ' Raising IsChecked makes the box redraw from SpendTypeID.HasValue, undoing the user's
            ' click.
            RaisePropertyChanged("SpendTypeID_IsChecked")
            RaisePropertyChanged("SpendTypeID_Visible")
            ' oldValue equals the current state here, since nothing was changed.
            PropertyModified(Of Boolean)("SpendTypeID_IsChecked", oldValue)
        End Set
    End Property
    Public ReadOnly Property SpendTypeID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SpendTypeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
                        ' With NotSet in Data view, the spend type is shown only when it is set.
                        Return (SpendTypeID.HasValue)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SpendTypeID_ToolTip() As String
        Get
            Dim value As String = Me.UserDefinedToolTip("SpendTypeID")
            If value = "" Then value = "Enter SpendTypeID"
            Return value
        End Get
    End Property

	''' <summary>
	''' MaxLength appears only in the VSEditor attribute. The setter does not check or trim length,
	''' so any string reaches the model unchanged.
	''' </summary>
	<VSEditor("tblBudgetHolding", "Description", MaxLength:=100)>
	Public Property Description() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(Description Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.Description
			ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
				Return LKBudgetHoldingViewModel.GetValue(Of String)("Description")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As String)
			' Nothing is ignored for Description; to clear it, assign an empty string.
			If value IsNot Nothing Then
				' Inside the guard, the steps run in the usual order: capture the old text, change
				' and notify, mark the model, flag the parent or the item, then report.
				Dim oldValue As String = ItemModel.Description
				If Me.ChangePropertyValue(Of String)(ItemModel.Description, value, "Description") Then Me.RaisePropertyChanged("Description")

				ItemModel.MarkAsModified()
				If Me.Attached Then
					ParentCollection.Modified = True
				Else
					' A detached item flags itself, so its edits are not seen on the collection's
					' Modified flag.
					Me.Modified = True
				End If
				Me.PropertyModified(Of String)("Description", oldValue)
			End If
		End Set
	End Property
	Public ReadOnly Property Description_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("Description", value) = False Then
				value = GetTextString("Description", "Description")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property Description_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Description")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						' Nothing equals "" here, so a missing description is hidden in Data view.
						Return (Description <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Description_ToolTip() As String
		Get
			Dim value As String = Me.UserDefinedToolTip("Description")
			If value = "" Then value = "Enter Description"
			Return value
		End Get
	End Property

	''' <summary>
	''' Free-text field with a MaxLength of 1000 in its attribute. Like Description, it filters out
	''' Nothing and keeps an empty string as a real value.
	''' </summary>
	<VSEditor("tblBudgetHolding", "Notes", MaxLength:=1000)>
	Public Property Notes() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(Notes Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.Notes
			ElseIf LKBudgetHoldingViewModel IsNot Nothing Then
				Return LKBudgetHoldingViewModel.GetValue(Of String)("Notes")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As String)
			' Assigning Nothing leaves the notes unchanged and unflagged.
			If value IsNot Nothing Then
				Dim oldValue As String = ItemModel.Notes
				' PropertyChanged for Notes is raised only when ChangePropertyValue reports a
				' change; the flags below are set either way.
				If Me.ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes") Then Me.RaisePropertyChanged("Notes")

				ItemModel.MarkAsModified()
				If Me.Attached Then
					ParentCollection.Modified = True
				Else
					Me.Modified = True
				End If
				Me.PropertyModified(Of String)("Notes", oldValue)
			End If
		End Set
	End Property
	Public ReadOnly Property Notes_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("Notes", value) = False Then
				value = GetTextString("Notes", "Notes")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property Notes_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Notes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						' With NotSet in Data view, notes that are Nothing or empty are hidden.
						Return (Notes <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Notes_ToolTip() As String
		Get
			Dim value As String = Me.UserDefinedToolTip("Notes")
			If value = "" Then value = "Enter Notes"
			Return value
		End Get
	End Property


	Public ReadOnly Property FormWidth() As Integer
		Get
			' A user width above zero wins; otherwise 800. The height below falls back to 470 the
			' same way.
			If Me.UserGetFormWidth() > 0 Then
				' UserGetFormWidth is called once for the test and again for the result, so it has
				' to give the same value on both calls.
				Return Me.UserGetFormWidth()
			Else
				Return 800
			End If
		End Get
	End Property
	Public ReadOnly Property FormHeight() As Integer
		Get
			If Me.UserGetFormHeight() > 0 Then
				' A user height of 0 or less gives the default of 470.
				Return Me.UserGetFormHeight()
			Else
				Return 470
			End If
		End Get
	End Property
	Private Property vmLK() As ObservableCollection(Of ILKBudgetHoldingViewModel)
    Public Property LKBudgetHoldingViewModel() As LKBudgetHoldingViewModel
        Get
            ' Reads and writes the same LKViewModel that InitLookupViewModel fills; assigning here
            ' replaces the lookup fallback for every getter.
            Return Me.LKViewModel
        End Get
        Set(ByVal value As LKBudgetHoldingViewModel)
            Me.LKViewModel = value
        End Set
    End Property
	''' <summary>
	''' Both parent view model properties read through the collection and return Nothing for a
	''' standalone item, rather than throwing.
	''' </summary>
	Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentRecordCardViewModel
		End Get
	End Property
	Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property
	Private enumCopyBudgetSource As CopyBudgetSource
	Private _CopySource As Nullable(Of Guid)
	Public Sub New(ByVal ParentCollection As BudgetHoldingViewModelCollection, ByVal Attach As Boolean)
		' The parent is set before Attached and before the Add, so with Attach True a Nothing
		' parent throws on vmList.
		Me.ParentCollection = ParentCollection
        Me.Attached = Attach
		' Once added to vmList, the collection holds this item. With Attach False, the item keeps
		' its parent reference but is not in the list, and its edits flag the item itself.
		If Attach Then Me.ParentCollection.vmList.Add(Me)
		' Initialisation runs last, after the parent and attachment are known.
		ViewModelInitialisation()
    End Sub

#Region " Set Get Visible Menu DisplayMode "
    Private Function MenuSetGetToolBar(ByVal UserDefinedGroup As String,
						ByVal PropertyName As String
						) As ObservableCollection(Of DynamicMenuItem)
		' A new collection is built on every call, holding exactly one combo item.
		Dim menuItems As New ObservableCollection(Of DynamicMenuItem)
		' One combo item per field. The caption is "Filter " plus the given display name, the
		' group argument tells the fields apart, and the item carries this record's ID and
		' MenuRefreshGet_Click.
		menuItems.Add(New DynamicMenuItem(Of String, String, String, String)(DynamicMenuItem.MenuItemTypeEnum.MenuItemComboGet, "", "Filter " & PropertyName, "SetGet" & Me.BudgetHolding_Label, Me.MenuRefreshGet_Click, Me.ID, UserDefinedGroup))
		Return menuItems
	End Function
	Public ReadOnly Property Activity_MenuToolBar() As ObservableCollection(Of DynamicMenuItem)
		Get
				' Each read builds a new collection, so two bindings to this property get two
				' separate menus.
				Dim menuItems As ObservableCollection(Of DynamicMenuItem) = MenuSetGetToolBar("Activity", "Activity")
				Return menuItems
			End Get
	End Property
	Public ReadOnly Property CostCentre_MenuToolBar() As ObservableCollection(Of DynamicMenuItem)
		Get
				' The display name "Cost Centre" gives the caption "Filter Cost Centre", while the
				' group argument stays "CostCentre".
				Dim menuItems As ObservableCollection(Of DynamicMenuItem) = MenuSetGetToolBar("CostCentre", "Cost Centre")
				Return menuItems
			End Get
	End Property
	Public ReadOnly Property Ledger_MenuToolBar() As ObservableCollection(Of DynamicMenuItem)
		Get
				Dim menuItems As ObservableCollection(Of DynamicMenuItem) = MenuSetGetToolBar("Ledger", "Ledger")
				Return menuItems
			End Get
	End Property
#End Region

	''' <summary>
	''' Selects the first tab and sets the item type text. DefineMenuToolBar is skipped in design
	''' mode, as the data reads in the field getters are.
	''' </summary>
	Private Sub ViewModelInitialisation()
        Me.SelectedTabIndex = 0
		Me.ItemTypeDsc = "BudgetHoldings"
		If Bootstrapper.isDesignMode = False Then Me.DefineMenuToolBar()
	End Sub

    ''' <summary>
    ''' Left empty for this type; GetItem still calls it after each successful load.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
	End Sub

	''' <summary>
	''' Creates the lookup view model with a new, empty lookup model. LKBudgetHoldingViewModel
	''' returns this object, and the field getters read from it while no ItemModel is loaded.
	''' </summary>
	Protected Overrides Sub InitLookupViewModel()
		Me.LKViewModel = New LKBudgetHoldingViewModel With {
			.LKBudgetHoldingModel = New LKBudgetHoldingModel
		}
	End Sub
#Region " New "
	Public Async Function NewItem() As Task(Of ServerReplyContext)
		' Any loaded model is replaced by a blank one before AddClearForm runs.
		Me.ItemModel = New BudgetHoldingModel
		' The reply from AddClearForm is passed back unchanged.
		Return Await Me.AddClearForm()
	End Function
#End Region
#Region " Get "
	''' <summary>
	''' Stores the ID first, because the parameterless overload reads Me.ID for the proxy call.
	''' </summary>
	Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = Zendevio.DependantType.None) As Task(Of ServerReplyContext)
		Me.ID = ID
		Return Await Me.GetItem(IncludeDependantsMask)
	End Function
	Public Overloads Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = Zendevio.DependantType.None) As Task(Of ServerReplyContext)
		Dim Reply As ServerModelReplyContext(Of BudgetHoldingModel)

		' The mask is stored even when no fetch follows. With UpdateRequired False, an empty
		' ServerReplyContext is returned and the server is not called.
		Me.IncludeDependantsMask = IncludeDependantsMask
		If Me.UpdateRequired = False Then Return New ServerReplyContext

		' Lookups are loaded only for a standalone view model, and only while LookupsLoaded is
		' False.
		If Me.ParentCollection Is Nothing Then
			If Me.LookupsLoaded = False Then
				Me.LookupsLoaded = Await Me.LoadLookups()
			End If
		End If
		' BeforeGetItem runs after any lookup loading and before the server call; AfterGetItem
		' runs only on a successful reply that holds a model.
		Me.BeforeGetItem()
		Dim BudgetHoldingProxy As New BudgetHoldingProxy
		Reply = Await BudgetHoldingProxy.GetBudgetHoldingAsync(Me.ID)
		If Reply.Success = True Then
			' A successful reply with no model is turned into a failure, with a not-found message
			' that includes the requested ID.
			If Reply.Model Is Nothing Then
				Reply.ResultInformation = ""
				Reply.Success = False
				Reply.ErrorContext = New ErrorContext(String.Format("BudgetHolding with ID {0} not found", Me.ID), "", "")
				Return Reply.ToServerReplyContext
				Exit Function
			End If
			' Assigning the model switches every field getter from the lookup row to this record.
			Me.ItemModel = Reply.Model
			Me.LoadLinkedTables()
			Me.AfterGetItem()
			' Passes an empty property name, which under INotifyPropertyChanged means all
			' properties, so bindings read every field and companion again.
			Me.RaisePropertyChanged("")
			' Modified is cleared last, after the model and notifications are in place, so a
			' freshly loaded item reads as unmodified.
			Me.Modified = False
		End If
		Return Reply.ToServerReplyContext
	End Function
#End Region
#Region " Save "
	''' <summary>
	''' Each stage runs only if the previous reply succeeded, and the first failed reply is returned
	''' as it is: OKToSave, BeforeUpdateUserCode, the proxy update, then AfterUpdateUserCode.
	''' </summary>
	Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        Dim Reply As ServerReplyContext
        Dim BudgetHoldingProxy As BudgetHoldingProxy

		Reply = Me.OKToSave()
		If Reply.Success = True Then
			Reply = Await Me.BeforeUpdateUserCode()
		End If
        If Reply.Success = True Then
            BudgetHoldingProxy = New BudgetHoldingProxy()
            ' The whole ItemModel is sent, whether or not each field was edited.
            Reply = Await BudgetHoldingProxy.UpdateBudgetHoldingAsync(Me.ItemModel, True)
			' IsCopy is cleared as soon as the update call returns, before its reply is checked,
			' so it is cleared even when the update fails.
			Me.ItemModel.IsCopy = False
		End If
		If Reply.Success = True Then
			Reply = Await Me.AfterUpdateUserCode()
		End If
		If Reply.Success = True Then
			' This Save has no UpdateLKData step, unlike the EventDelegateExtra one.
			Me.Modified = False
		End If
		' On failure, Modified keeps its value, so the item still reads as changed.
		Return Reply
	End Function
#End Region
	Public Function EnsureActivityLKLoaded() As Task
        ' The lookup lists are filled by the shared BudgetHoldingLookupDataProxy, which is given
        ' this view model to fill.
        Return BudgetHoldingLookupDataProxy.LoadActivityLKData(Me)
    End Function
	''' <summary>
	''' Same delegation as EnsureActivityLKLoaded, for the cost centre list.
	''' </summary>
	Public Function EnsureCostCentreLKLoaded() As Task
        Return BudgetHoldingLookupDataProxy.LoadCostCentreLKData(Me)
    End Function
	''' <summary>
	''' Same delegation again, for the ledger list.
	''' </summary>
	Public Function EnsureLedgerLKLoaded() As Task
        Return BudgetHoldingLookupDataProxy.LoadLedgerLKData(Me)
    End Function

	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' LoadLookups here only sets the flag and loads nothing itself; lists come through the
        ' Ensure LKLoaded methods. It always returns True.
        If LookupsLoaded = False Then
            Me.LookupsLoaded = True
        End If
        ' The result is assigned to LookupsLoaded by GetItem, so after the first standalone load,
        ' later loads skip this call.
        Return True
    End Function


End Class
