Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Linq
Imports System.Threading
Imports System.Threading.Tasks

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Imports Zendevio.ViewModels

<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Microsoft.CodeAnalysis.VisualBasic.Analyzers.MicrosoftCodeAnalysisVisualBasicAnalyzers", "CA1001")>
Partial Public Class EventDelegateExtraViewModel
	Inherits ListModifyItemBaseViewModel

	'''<summary>
	'''Get a reference to the parent collection view model
	'''</summary>
	Public Property ParentCollection As EventDelegateExtraViewModelCollection
		Get
			Return m_ParentCollection
		End Get
		Set
			' ChangePropertyValue gets an empty property name here, so the explicit
			' RaisePropertyChanged is what announces the new parent. Both the notice and the
			' hand-off to the base ParentListCollection happen only when ChangePropertyValue
			' reports a change, so assigning the same collection twice leaves the base class
			' untouched.
			If ChangePropertyValue(Of EventDelegateExtraViewModelCollection)(m_ParentCollection, Value, "") Then
				RaisePropertyChanged("ParentCollection")
				' Mirrors the new parent into the base ParentListCollection property, so after any
				' change that member and this typed one name the same collection.
				ParentListCollection = Value
			End If
		End Set
	End Property
	''' <summary>
	''' Backing store for ParentCollection. It is Nothing while the item is detached, and then
	''' ParentRecordCardViewModel, ParentContainerViewModel and VATCodeLK use their detached paths.
	''' </summary>
	Private m_ParentCollection As EventDelegateExtraViewModelCollection

	''' <summary>
	''' Typed view over the base ItemModelBase. CType throws InvalidCastException if the base holds
	''' a model of another type. A Nothing base model reads back as Nothing, which is what the field
	''' getters test before they fall back to the lookup view model.
	''' </summary>
	Public Property ItemModel() As EventDelegateExtraModel
		Get
			Return CType(Me.ItemModelBase, EventDelegateExtraModel)
		End Get
		Set(ByVal value As EventDelegateExtraModel)
			' Stores into the base ItemModelBase and raises no change notice itself; GetItem
			' follows its assignment with RaisePropertyChanged("") so bindings refresh.
			Me.ItemModelBase = value
		End Set
	End Property

	''' <summary>
	''' Key of the record. Like every stored field below, the getter reads ItemModel when there is
	''' one and otherwise the lookup view model made by InitLookupViewModel, so a row built only
	''' from lookup data can still show values. The VSEditor attribute ties the property to its
	''' table and column.
	''' </summary>
	<VSEditor("tblEventDelegateExtra", "EventDelegateExtra")>
	Public Property EventDelegateExtra() As Guid
		Get
			' In design mode the getter returns a fixed value before touching ItemModel, so a
			' designer surface can bind without a loaded model.
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.EventDelegateExtra
			ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
				' The lookup view model holds the key under the name "ID", not
				' "EventDelegateExtra", so this fallback must ask for that name; the other fields
				' use their own property names.
				Return LKEventDelegateExtraViewModel.GetValue(Of Guid)("ID")
			Else
				' Nothing converted to Guid gives the default Guid, so a row with neither model
				' nor lookup reports the default key instead of failing.
				Return Nothing
			End If
		End Get
		Set(ByVal value As Guid)
			' Precondition: ItemModel must be set, because the old value is read from it before
			' anything changes. Capturing it first lets PropertyModified report the value that was
			' replaced.
			Dim oldValue As Guid = ItemModel.EventDelegateExtra
			' ChangePropertyValue receives the model's property and the new value and answers
			' whether it changed. Only a True answer raises the change notice, so writing the same
			' key again notifies no binding.
			If Me.ChangePropertyValue(Of Guid)(ItemModel.EventDelegateExtra, value, "EventDelegateExtra") Then Me.RaisePropertyChanged("EventDelegateExtra")

			' The bookkeeping from here runs whether or not the value changed, so any assignment,
			' even of an equal value, marks the model and this item as modified.
			ItemModel.MarkAsModified()
			' Only an attached item flags its parent collection; a detached item records the
			' change on itself alone.
			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			' Runs last, after the model and flags are updated, so whatever PropertyModified
			' triggers sees the new value in ItemModel together with oldValue.
			Me.PropertyModified(Of Guid)("EventDelegateExtra", oldValue, True)
		End Set
	End Property
	''' <summary>
	''' Label text: when the UserGetLabelDsc hook answers True, the string it filled into value is
	''' returned as is; otherwise GetTextString is asked for the key "EventDelegateExtra" with
	''' "Event Delegate Extra" as its fallback text. Every _Label property below follows this
	''' two-step order.
	''' </summary>
	Public ReadOnly Property EventDelegateExtra_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegateExtra", value) = False Then
				value = GetTextString("EventDelegateExtra", "Event Delegate Extra")
			End If
			Return value
		End Get
	End Property
	''' <summary>
	''' Visibility: UserCodeCheckVisibility decides first, Hidden giving False and Visible giving
	''' True. Only for NotSet does the property choose for itself, and some fields then depend on
	''' ViewMode and their value. Any other enum value falls to Case Else and hides the field. For
	''' this key field NotSet shows it in data mode and in every other mode.
	''' </summary>
	Public ReadOnly Property EventDelegateExtra_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegateExtra")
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
	''' <summary>
	''' Tooltip: a non-empty UserDefinedToolTip result wins, and an empty one is replaced by the
	''' fixed prompt. In VB a Nothing string compares equal to "", so a Nothing from the hook also
	''' gets the prompt.
	''' </summary>
	Public ReadOnly Property EventDelegateExtra_ToolTip() As String
		Get
			Dim value As String = Me.UserDefinedToolTip("EventDelegateExtra")
			If value = "" Then value = "Enter EventDelegateExtra"
			Return value
		End Get
	End Property

	''' <summary>
	''' Link to the event extra row. EventExtra_EventExtraLK compares this value with its cached
	''' lookup's ID and reloads in the background when they differ.
	''' </summary>
	<VSEditor("tblEventDelegateExtra", "EventExtra")>
	Public Property EventExtra() As Guid
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.EventExtra
			ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
				' Fallback when no model is loaded; the lookup view model holds this field under
				' the same name as the property.
				Return LKEventDelegateExtraViewModel.GetValue(Of Guid)("EventExtra")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As Guid)
			Dim oldValue As Guid = ItemModel.EventExtra
			' Changing the key does not refresh EventExtra_EventExtraLK here; the next read of
			' that property sees the ID mismatch and starts the reload.
			If Me.ChangePropertyValue(Of Guid)(ItemModel.EventExtra, value, "EventExtra") Then Me.RaisePropertyChanged("EventExtra")

			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified(Of Guid)("EventExtra", oldValue, True)
		End Set
	End Property
	''' <summary>
	''' Same two-step label lookup as EventDelegateExtra_Label, with "EventExtra" as both the hook
	''' key and the text key.
	''' </summary>
	Public ReadOnly Property EventExtra_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventExtra", value) = False Then
				value = GetTextString("EventExtra", "Event Extra")
			End If
			Return value
		End Get
	End Property
	''' <summary>
	''' With no user override this field is shown in every view mode; the Data branch and the other
	''' branch return the same result.
	''' </summary>
	Public ReadOnly Property EventExtra_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventExtra")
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
	Public ReadOnly Property EventExtra_ToolTip() As String
		Get
			Dim value As String = Me.UserDefinedToolTip("EventExtra")
			If value = "" Then value = "Enter EventExtra"
			Return value
		End Get
	End Property

	''' <summary>
	''' Link to the event delegate row. EventDelegate_EventDelegateLK compares this value with its
	''' cached lookup's ID before deciding to fetch a new one.
	''' </summary>
	<VSEditor("tblEventDelegateExtra", "EventDelegate")>
	Public Property EventDelegate() As Guid
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.EventDelegate
			ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
				Return LKEventDelegateExtraViewModel.GetValue(Of Guid)("EventDelegate")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As Guid)
			Dim oldValue As Guid = ItemModel.EventDelegate
			' As with EventExtra, a new key leaves the cached delegate lookup in place until
			' EventDelegate_EventDelegateLK is next read and sees the mismatch.
			If Me.ChangePropertyValue(Of Guid)(ItemModel.EventDelegate, value, "EventDelegate") Then Me.RaisePropertyChanged("EventDelegate")

			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified(Of Guid)("EventDelegate", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property EventDelegate_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate", value) = False Then
				value = GetTextString("EventDelegate", "Event Delegate")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate")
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
	Public ReadOnly Property EventDelegate_ToolTip() As String
		Get
			Dim value As String = Me.UserDefinedToolTip("EventDelegate")
			If value = "" Then value = "Enter EventDelegate"
			Return value
		End Get
	End Property

	''' <summary>
	''' Currency text for Cost when UserGetFormattedValue supplies none. String.Format without a
	''' provider uses the current culture, so 12.5 shows as 12.50 with that culture's currency
	''' symbol, separators and placement.
	''' </summary>
	Public ReadOnly Property Cost_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("Cost", value) = False Then
				value = String.Format("{0:c}", Cost)
			End If
			Return value
		End Get
	End Property

	''' <summary>
	''' Amount for this extra, stored as given; nothing in this class derives it from the linked
	''' event extra's fee.
	''' </summary>
	<VSEditor("tblEventDelegateExtra", "Cost")>
	Public Property Cost() As Decimal
		Get
			' New Decimal(1.0) gives the design surface a non-zero amount, so Cost_Visible and
			' Cost_Formatted have something to show.
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			If ItemModel IsNot Nothing Then
				Return ItemModel.Cost
			ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
				Return LKEventDelegateExtraViewModel.GetValue(Of Decimal)("Cost")
			Else
				' Nothing converted to Decimal is 0, so a row with no model and no lookup reads as
				' zero cost and, in data mode, Cost_Visible hides it.
				Return Nothing
			End If
		End Get
		Set(ByVal value As Decimal)
			Dim oldValue As Decimal = ItemModel.Cost
			' Besides Cost itself, Cost_Formatted is announced because its text is derived from
			' Cost and a binding would otherwise keep the old currency string.
			If Me.ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost") Then
				Me.RaisePropertyChanged("Cost")
				Me.RaisePropertyChanged("Cost_Formatted")
			End If

			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified(Of Decimal)("Cost", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property Cost_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("Cost", value) = False Then
				value = GetTextString("Cost", "Cost")
			End If
			Return value
		End Get
	End Property
	''' <summary>
	''' In data mode with no user override, a zero cost is hidden: Cost 0 gives False, Cost 4.99
	''' gives True. Other view modes always show the field so it can be edited.
	''' </summary>
	Public ReadOnly Property Cost_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Cost")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (Cost <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Cost_ToolTip() As String
		Get
			Dim value As String = Me.UserDefinedToolTip("Cost")
			If value = "" Then value = "Enter Cost"
			Return value
		End Get
	End Property

	''' <summary>
	''' Optional VAT code. Nullable(Of Guid) lets "no VAT code" be stored as no value, which
	''' VATCode_IsChecked maps to an unticked box and VATCode_VATCodeLK maps to no lookup.
	''' </summary>
	<VSEditor("tblEventDelegateExtra", "VATCode")>
	Public Property VATCode() As Nullable(Of Guid)
		Get
			' The design-mode value is a Guid, so in a designer VATCode.HasValue is True and
			' VATCode_IsChecked reads as ticked.
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				' An empty model value returns Nothing, which for Nullable(Of Guid) is a value
				' with HasValue False, not a default Guid.
				If ItemModel.VATCode.HasValue Then
					Return ItemModel.VATCode
				Else
					Return Nothing
				End If
			ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
				Return LKEventDelegateExtraViewModel.GetValue(Of Nullable(Of Guid))("VATCode")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As Nullable(Of Guid))
			Dim oldValue As Nullable(Of Guid) = ItemModel.VATCode
			' Assigning Nothing clears the code through this same path; the VATCode_IsChecked
			' setter relies on that when the box is unticked.
			If Me.ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.VATCode, value, "VATCode") Then Me.RaisePropertyChanged("VATCode")

			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified(Of Nullable(Of Guid))("VATCode", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property VATCode_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("VATCode", value) = False Then
				value = GetTextString("VATCode", "VATCode")
			End If
			Return value
		End Get
	End Property
	''' <summary>
	''' Check-box companion to VATCode: ticked exactly when VATCode has a value. Ticking chooses a
	''' VAT code on the user's behalf and unticking clears it.
	''' </summary>
	Public Property VATCode_IsChecked() As Boolean
		Get
			Return VATCode.HasValue
		End Get
		Set(ByVal value As Boolean)
			' Read before any change so PropertyModified below reports the box state that was
			' replaced.
			Dim oldValue As Boolean = VATCode.HasValue
			If value = False Then
				' Clearing goes through the VATCode setter, so the model is marked modified the
				' same way as any other edit.
				VATCode = Nothing
			Else
				' Ticking needs at least one selectable code. AvailableVATCodeLK has to be
				' non-Nothing here, so the VAT code list (the item's own or the parent's) must be
				' in place before this setter runs. With an empty list the message is shown and
				' VATCode stays empty, so the box reads back as unticked.
				If AvailableVATCodeLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
				Else
					' Picks the first available code; the VATCode_VATCodeLK setter writes its ID
					' into VATCode and flags the item or the parent. Example: available codes [A,
					' B] with VATCode empty selects A.
					VATCode_VATCodeLK = AvailableVATCodeLK(0)
					RaisePropertyChanged("VATCode_VATCodeLK")
				End If
			End If
			' These notices run on every path, including the one where no code could be chosen, so
			' a bound check box re-reads the real state; VATCode_Visible is announced because in
			' data mode it depends on HasValue.
			RaisePropertyChanged("VATCode_IsChecked")
			RaisePropertyChanged("VATCode_Visible")
			PropertyModified(Of Boolean)("VATCode_IsChecked", oldValue, True)
		End Set
	End Property
	''' <summary>
	''' In data mode with no override the field shows only while a code is set.
	''' </summary>
	Public ReadOnly Property VATCode_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VATCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (VATCode.HasValue)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property VATCode_ToolTip() As String
		Get
			Dim value As String = Me.UserDefinedToolTip("VATCode")
			If value = "" Then value = "Enter VATCode"
			Return value
		End Get
	End Property

	''' <summary>
	''' VAT rate as Single, stored as given; VATRate_Visible treats 0 as absent in data mode.
	''' </summary>
	<VSEditor("tblEventDelegateExtra", "VATRate")>
	Public Property VATRate() As Single
		Get
			If Bootstrapper.isDesignMode = True Then Return 1.0F
			If ItemModel IsNot Nothing Then
				Return ItemModel.VATRate
			ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
				Return LKEventDelegateExtraViewModel.GetValue(Of Single)("VATRate")
			Else
				' Nothing converted to Single is 0.
				Return Nothing
			End If
		End Get
		Set(ByVal value As Single)
			Dim oldValue As Single = ItemModel.VATRate
			If Me.ChangePropertyValue(Of Single)(ItemModel.VATRate, value, "VATRate") Then Me.RaisePropertyChanged("VATRate")

			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified(Of Single)("VATRate", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property VATRate_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("VATRate", value) = False Then
				value = GetTextString("VATRate", "VATRate")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property VATRate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VATRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						' Non-zero test: a rate of 0 hides the field in data mode, any other rate
						' shows it.
						Return (VATRate <> 0)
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
			Dim value As String = Me.UserDefinedToolTip("VATRate")
			If value = "" Then value = "Enter VATRate"
			Return value
		End Get
	End Property

	''' <summary>
	''' Same fallback formatting as Cost_Formatted, using the current culture's currency pattern.
	''' </summary>
	Public ReadOnly Property VATValue_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("VATValue", value) = False Then
				value = String.Format("{0:c}", VATValue)
			End If
			Return value
		End Get
	End Property

	''' <summary>
	''' VAT amount, stored as given; nothing in this class computes it from GoodsValue and VATRate.
	''' </summary>
	<VSEditor("tblEventDelegateExtra", "VATValue")>
	Public Property VATValue() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			If ItemModel IsNot Nothing Then
				Return ItemModel.VATValue
			ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
				Return LKEventDelegateExtraViewModel.GetValue(Of Decimal)("VATValue")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As Decimal)
			Dim oldValue As Decimal = ItemModel.VATValue
			' Both VATValue and VATValue_Formatted are announced so the currency text follows the
			' number.
			If Me.ChangePropertyValue(Of Decimal)(ItemModel.VATValue, value, "VATValue") Then
				Me.RaisePropertyChanged("VATValue")
				Me.RaisePropertyChanged("VATValue_Formatted")
			End If

			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified(Of Decimal)("VATValue", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property VATValue_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("VATValue", value) = False Then
				value = GetTextString("VATValue", "VATValue")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property VATValue_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VATValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (VATValue <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property VATValue_ToolTip() As String
		Get
			Dim value As String = Me.UserDefinedToolTip("VATValue")
			If value = "" Then value = "Enter VATValue"
			Return value
		End Get
	End Property

	''' <summary>
	''' Currency text for GoodsValue, formatted under the current culture unless
	''' UserGetFormattedValue supplies one.
	''' </summary>
	Public ReadOnly Property GoodsValue_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("GoodsValue", value) = False Then
				value = String.Format("{0:c}", GoodsValue)
			End If
			Return value
		End Get
	End Property

	''' <summary>
	''' Goods amount, stored as given and kept independent of Cost, VATRate and VATValue by this
	''' class.
	''' </summary>
	<VSEditor("tblEventDelegateExtra", "GoodsValue")>
	Public Property GoodsValue() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			If ItemModel IsNot Nothing Then
				Return ItemModel.GoodsValue
			ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
				Return LKEventDelegateExtraViewModel.GetValue(Of Decimal)("GoodsValue")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As Decimal)
			Dim oldValue As Decimal = ItemModel.GoodsValue
			' As with the other money fields, the formatted companion is announced along with the
			' value whenever ChangePropertyValue reports a change.
			If Me.ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue") Then
				Me.RaisePropertyChanged("GoodsValue")
				Me.RaisePropertyChanged("GoodsValue_Formatted")
			End If

			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified(Of Decimal)("GoodsValue", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property GoodsValue_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("GoodsValue", value) = False Then
				value = GetTextString("GoodsValue", "Goods Value")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property GoodsValue_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GoodsValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (GoodsValue <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property GoodsValue_ToolTip() As String
		Get
			Dim value As String = Me.UserDefinedToolTip("GoodsValue")
			If value = "" Then value = "Enter GoodsValue"
			Return value
		End Get
	End Property

	''' <summary>
	''' Free-text notes. The VSEditor attribute records a 1000-character limit, which this setter
	''' does not enforce itself.
	''' </summary>
	<VSEditor("tblEventDelegateExtra", "Notes", MaxLength:=1000)>
	Public Property Notes() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(Notes Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.Notes
			ElseIf LKEventDelegateExtraViewModel IsNot Nothing Then
				Return LKEventDelegateExtraViewModel.GetValue(Of String)("Notes")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As String)
			' A Nothing assignment is ignored entirely: the model keeps its text and no modified
			' flag is set. To clear the notes an empty string has to be assigned instead.
			If value IsNot Nothing Then
				Dim oldValue As String = ItemModel.Notes
				If Me.ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes") Then Me.RaisePropertyChanged("Notes")

				ItemModel.MarkAsModified()
				If Me.Attached Then ParentCollection.Modified = True
				Me.Modified = True
				Me.PropertyModified(Of String)("Notes", oldValue, True)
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
						' In VB a Nothing string compares equal to "", so in data mode both empty
						' and missing notes hide the field.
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

	''' <summary>
	''' Form width: a positive value from the user hook wins, and zero or below falls back to 800.
	''' When the hook answers, it is called twice, once to test and once to return.
	''' </summary>
	Public ReadOnly Property FormWidth() As Integer
		Get
			If Me.UserGetFormWidth() > 0 Then
				Return Me.UserGetFormWidth()
			Else
				Return 800
			End If
		End Get
	End Property
	''' <summary>
	''' Same rule for the height, with 470 as the fallback.
	''' </summary>
	Public ReadOnly Property FormHeight() As Integer
		Get
			If Me.UserGetFormHeight() > 0 Then
				Return Me.UserGetFormHeight()
			Else
				Return 470
			End If
		End Get
	End Property
	Private Property vmLK() As ObservableCollection(Of ILKEventDelegateExtraViewModel)
	''' <summary>
	''' Typed access to the base LKViewModel created in InitLookupViewModel. CType throws if the
	''' base holds another type. The field getters use it as their source when ItemModel is Nothing.
	''' </summary>
	Public ReadOnly Property LKEventDelegateExtraViewModel() As LKEventDelegateExtraViewModel
		Get
			Return CType(Me.LKViewModel, LKEventDelegateExtraViewModel)
		End Get
	End Property
	''' <summary>
	''' Both parent accessors return Nothing for a detached item and otherwise pass through whatever
	''' the parent collection holds.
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
	''' <summary>
	''' Creates an item bound to a collection. The parent is stored before Attached is set. With
	''' Attach True the item adds itself to the collection's vmList, so callers must not add it
	''' again, and the parent must not be Nothing. ViewModelInitialisation runs last, after the item
	''' is linked.
	''' </summary>
	Public Sub New(ByVal ParentCollection As EventDelegateExtraViewModelCollection, ByVal Attach As Boolean)
		Me.ParentCollection = ParentCollection
		Me.Attached = Attach
		If Attach Then Me.ParentCollection.vmList.Add(Me)
		ViewModelInitialisation()
	End Sub

	''' <summary>
	''' Sets the item's starting UI state: the first tab, the item type text, and the menu toolbar
	''' outside design mode.
	''' </summary>
	Private Sub ViewModelInitialisation()
		Me.SelectedTabIndex = 0
		Me.ItemTypeDsc = "EventDelegateExtras"
		' DefineMenuToolBar is skipped in design mode so designer previews do not build runtime
		' menus.
		If Bootstrapper.isDesignMode = False Then Me.DefineMenuToolBar()
	End Sub

	''' <summary>
	''' GetItem calls this hook after it stores the model; this item loads no linked tables, so the
	''' override is empty.
	''' </summary>
	Protected Overrides Sub LoadLinkedTables()
	End Sub

	''' <summary>
	''' Creates an empty lookup view model with a fresh LKEventDelegateExtraModel, so the field
	''' getters have a non-Nothing fallback when no ItemModel is loaded.
	''' </summary>
	Protected Overrides Sub InitLookupViewModel()
		Me.LKViewModel = New LKEventDelegateExtraViewModel With {
			.LKEventDelegateExtraModel = New LKEventDelegateExtraModel
		}
	End Sub
	''' <summary>
	''' VAT code list used by the item. The getter prefers the parent collection's list, so all
	''' attached rows read one shared list; only a detached item returns its own m_VATCodeLK.
	''' </summary>
	Public Property VATCodeLK() As List(Of LKVATCodeViewModel)
		Get
			If Me.ParentCollection IsNot Nothing Then Return Me.ParentCollection.VATCodeLK
			Return Me.m_VATCodeLK
		End Get
		Set(ByVal value As List(Of LKVATCodeViewModel))
			' The setter always writes the private list, even when attached, and in that case the
			' getter keeps returning the parent's list. On change it announces "VATCode" so
			' bindings re-read the code.
			If Me.ChangePropertyValue(Of List(Of LKVATCodeViewModel))(Me.m_VATCodeLK, value, "") Then
				Me.RaisePropertyChanged("VATCode")
			End If
		End Set
	End Property
	''' <summary>
	''' Private VAT code list for a detached item; LoadLookups fills it.
	''' </summary>
	Private m_VATCodeLK As List(Of LKVATCodeViewModel)
	''' <summary>
	''' Selectable VAT codes. A list from the base GetAvailableLK wins when it is not Nothing;
	''' otherwise the non-archived entries of VATCodeLK are used. Example: VATCodeLK holding A
	''' (Archive False) and B (Archive True) gives [A]. Returns Nothing when both sources are
	''' Nothing.
	''' </summary>
	Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
		Get
			Dim qryLK = Me.GetAvailableLK(Of LKVATCodeViewModel)()
			If qryLK Is Nothing Then
				If VATCodeLK Is Nothing Then Return Nothing
				qryLK = From x In VATCodeLK
						Where x.Archive = False
			End If
			' ToList materialises the query on every read, so each call builds a new list from the
			' current VATCodeLK.
			Return qryLK.ToList
		End Get
	End Property

	''' <summary>
	''' Lookup for the linked event extra. The getter never waits: it returns the cached lookup at
	''' once and, when the key is set and the cache is missing or holds another ID, starts
	''' EnsureEventExtra_EventExtraLKLoaded on a thread-pool task. When that load succeeds it raises
	''' change notices, so bindings read this property again and get the new lookup.
	''' </summary>
	Public Property EventExtra_EventExtraLK() As LKEventExtraViewModel
		Get
			' EventExtra <> Nothing skips the fetch while the key is the default Guid. The inner
			' If avoids reading ID from a Nothing cache. Example: key K with cache ID K returns
			' the cache without a load; key K with cache ID J starts a load and returns J's lookup
			' for now.
			If EventExtra <> Nothing AndAlso If(m_EventExtra_EventExtraLK Is Nothing, True, m_EventExtra_EventExtraLK.ID <> EventExtra) Then
				' The task is neither awaited nor kept, so the getter returns before the fetch
				' completes.
				Task.Run(Async Function()
							 Await EnsureEventExtra_EventExtraLKLoaded()
						 End Function)
			End If
			Return m_EventExtra_EventExtraLK
		End Get
		Set(ByVal value As LKEventExtraViewModel)
			' The cache is replaced first, so later reads see the assigned lookup even when the
			' key is unchanged.
			m_EventExtra_EventExtraLK = value
			' Only a non-Nothing lookup whose ID differs from EventExtra writes the key and sets
			' the flags; picking the lookup already linked writes nothing, and assigning Nothing
			' clears the cache but leaves EventExtra as it was.
			If m_EventExtra_EventExtraLK Is Nothing = False AndAlso EventExtra <> m_EventExtra_EventExtraLK.ID Then
				EventExtra = m_EventExtra_EventExtraLK.ID
				If Me.Attached Then
					ParentCollection.Modified = True
				Else
					Me.Modified = True
				End If
			End If
		End Set
	End Property
	''' <summary>
	''' Cache for EventExtra_EventExtraLK, written by its setter and by
	''' EnsureEventExtra_EventExtraLKLoaded; its ID is compared with EventExtra to tell whether it
	''' is stale.
	''' </summary>
	Private m_EventExtra_EventExtraLK As LKEventExtraViewModel

	''' <summary>
	''' Display text of the linked event extra. Reading it goes through EventExtra_EventExtraLK, so
	''' it may start a background load and return Nothing until that load raises its change notice.
	''' </summary>
	Public ReadOnly Property EventExtra_DisplayName() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
			Dim vm = EventExtra_EventExtraLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DisplayName
			End If
		End Get
	End Property

	''' <summary>
	''' Read-only projections of the linked event extra start here. Each reads
	''' EventExtra_EventExtraLK once into vm, so one read starts at most one load, and returns the
	''' type's default through Nothing while no lookup is cached. The VSEditor attribute names the
	''' source table and column.
	''' </summary>
	<VSEditor("tblEventExtra", "EventExtraDsc", MaxLength:=50)>
	Public ReadOnly Property EventExtra_EventExtraDsc() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(EventExtraDsc Value)"
			Dim vm = EventExtra_EventExtraLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.EventExtraDsc
			End If
		End Get
	End Property
	Public ReadOnly Property EventExtra_EventExtraDsc_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventExtra_EventExtraDsc", value) = False Then
				' The hook key carries the EventExtra_ prefix while GetTextString is asked for the
				' bare column name, so the hook can single out this projection while the text
				' lookup uses the column's own key.
				value = GetTextString("EventExtraDsc", "Event Extra")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventExtra_EventExtraDsc_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventExtra_EventExtraDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						' Empty or missing text hides the field in data mode; since an uncached
						' lookup gives Nothing, the field also stays hidden until the lookup
						' arrives.
						Return (EventExtra_EventExtraDsc <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventExtra", "EventExtraInfo", MaxLength:=1000)>
	Public ReadOnly Property EventExtra_EventExtraInfo() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(EventExtraInfo Value)"
			Dim vm = EventExtra_EventExtraLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.EventExtraInfo
			End If
		End Get
	End Property
	Public ReadOnly Property EventExtra_EventExtraInfo_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventExtra_EventExtraInfo", value) = False Then
				value = GetTextString("EventExtraInfo", "Event Extra Info")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventExtra_EventExtraInfo_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventExtra_EventExtraInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventExtra_EventExtraInfo <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Guid projection: while no lookup is cached, Nothing converts to the default Guid.
	''' </summary>
	<VSEditor("tblEventExtra", "EventID")>
	Public ReadOnly Property EventExtra_EventID() As Guid
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventExtra_EventExtraLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.EventID
			End If
		End Get
	End Property
	Public ReadOnly Property EventExtra_EventID_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventExtra_EventID", value) = False Then
				value = GetTextString("EventID", "Event ID")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventExtra_EventID_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventExtra_EventID")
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

	<VSEditor("tblEventExtra", "EventExtraTags", MaxLength:=256)>
	Public ReadOnly Property EventExtra_EventExtraTags() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(EventExtraTags Value)"
			Dim vm = EventExtra_EventExtraLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.EventExtraTags
			End If
		End Get
	End Property
	Public ReadOnly Property EventExtra_EventExtraTags_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventExtra_EventExtraTags", value) = False Then
				value = GetTextString("EventExtraTags", "Event Extra Tags")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventExtra_EventExtraTags_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventExtra_EventExtraTags")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventExtra_EventExtraTags <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Fee of the linked event extra; it reads 0 while the lookup is not cached, which
	''' EventExtra_EventExtraFee_Visible then treats as absent in data mode.
	''' </summary>
	<VSEditor("tblEventExtra", "EventExtraFee")>
	Public ReadOnly Property EventExtra_EventExtraFee() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventExtra_EventExtraLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.EventExtraFee
			End If
		End Get
	End Property
	Public ReadOnly Property EventExtra_EventExtraFee_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventExtra_EventExtraFee", value) = False Then
				' Formats the linked fee with the current culture's currency pattern, the same
				' fallback the item's own money fields use.
				value = String.Format("{0:c}", EventExtra_EventExtraFee)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventExtra_EventExtraFee_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventExtra_EventExtraFee", value) = False Then
				value = GetTextString("EventExtraFee", "Event Extra Fee")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventExtra_EventExtraFee_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventExtra_EventExtraFee")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventExtra_EventExtraFee <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventExtra", "LedgerCode")>
	Public ReadOnly Property EventExtra_LedgerCode() As Guid
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventExtra_EventExtraLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.LedgerCode
			End If
		End Get
	End Property
	Public ReadOnly Property EventExtra_LedgerCode_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventExtra_LedgerCode", value) = False Then
				value = GetTextString("LedgerCode", "Ledger Code")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventExtra_LedgerCode_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventExtra_LedgerCode")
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

	<VSEditor("tblEventExtra", "VATCode")>
	Public ReadOnly Property EventExtra_VATCode() As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventExtra_EventExtraLK
			If vm Is Nothing Then
				Return Nothing
			Else
				' Kept as Nullable(Of Guid), so an uncached lookup and an extra without a VAT code
				' both read as no value.
				Return vm.VATCode
			End If
		End Get
	End Property
	Public ReadOnly Property EventExtra_VATCode_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventExtra_VATCode", value) = False Then
				value = GetTextString("VATCode", "VATCode")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventExtra_VATCode_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventExtra_VATCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventExtra_VATCode.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Integer projections return 0 through Nothing when no lookup is cached, and their _Visible
	''' properties hide 0 in data mode, so an unloaded lookup and a stored 0 look the same there.
	''' </summary>
	<VSEditor("tblEventExtra", "SelectionGroup")>
	Public ReadOnly Property EventExtra_SelectionGroup() As Integer
		Get
			If Bootstrapper.isDesignMode = True Then Return 1
			Dim vm = EventExtra_EventExtraLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.SelectionGroup
			End If
		End Get
	End Property
	Public ReadOnly Property EventExtra_SelectionGroup_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventExtra_SelectionGroup", value) = False Then
				value = GetTextString("SelectionGroup", "Selection Group")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventExtra_SelectionGroup_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventExtra_SelectionGroup")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventExtra_SelectionGroup <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventExtra", "Capacity")>
	Public ReadOnly Property EventExtra_Capacity() As Integer
		Get
			If Bootstrapper.isDesignMode = True Then Return 1
			Dim vm = EventExtra_EventExtraLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.Capacity
			End If
		End Get
	End Property
	Public ReadOnly Property EventExtra_Capacity_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventExtra_Capacity", value) = False Then
				value = GetTextString("Capacity", "Capacity")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventExtra_Capacity_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventExtra_Capacity")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventExtra_Capacity <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventExtra", "Position")>
	Public ReadOnly Property EventExtra_Position() As Integer
		Get
			If Bootstrapper.isDesignMode = True Then Return 1
			Dim vm = EventExtra_EventExtraLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.Position
			End If
		End Get
	End Property
	Public ReadOnly Property EventExtra_Position_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventExtra_Position", value) = False Then
				value = GetTextString("Position", "Position")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventExtra_Position_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventExtra_Position")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventExtra_Position <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Lookup for the linked event delegate, following the same non-blocking pattern as
	''' EventExtra_EventExtraLK: it compares the cached ID with EventDelegate and runs
	''' EnsureEventDelegate_EventDelegateLKLoaded on a thread-pool task when they differ. Every
	''' EventDelegate_ projection below reads through it.
	''' </summary>
	Public Property EventDelegate_EventDelegateLK() As LKEventDelegateViewModel
		Get
			If EventDelegate <> Nothing AndAlso If(m_EventDelegate_EventDelegateLK Is Nothing, True, m_EventDelegate_EventDelegateLK.ID <> EventDelegate) Then
				Task.Run(Async Function()
							 Await EnsureEventDelegate_EventDelegateLKLoaded()
						 End Function)
			End If
			Return m_EventDelegate_EventDelegateLK
		End Get
		Set(ByVal value As LKEventDelegateViewModel)
			m_EventDelegate_EventDelegateLK = value
			' The key is written only for a non-Nothing lookup with a different ID, and the parent
			' is flagged when attached, the item otherwise. Example: assigning the lookup whose ID
			' already equals EventDelegate only refreshes the cache.
			If m_EventDelegate_EventDelegateLK Is Nothing = False AndAlso EventDelegate <> m_EventDelegate_EventDelegateLK.ID Then
				EventDelegate = m_EventDelegate_EventDelegateLK.ID
				If Me.Attached Then
					ParentCollection.Modified = True
				Else
					Me.Modified = True
				End If
			End If
		End Set
	End Property
	''' <summary>
	''' Cache for EventDelegate_EventDelegateLK; written by its setter and by
	''' EnsureEventDelegate_EventDelegateLKLoaded.
	''' </summary>
	Private m_EventDelegate_EventDelegateLK As LKEventDelegateViewModel

	Public ReadOnly Property EventDelegate_DisplayName() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DisplayName
			End If
		End Get
	End Property

	''' <summary>
	''' Projections of the linked delegate start here. The attributes show that most come from
	''' tblEventDelegate and later ones from tblEvent and tblContact, all carried on the one
	''' delegate lookup view model.
	''' </summary>
	<VSEditor("tblEventDelegate", "EventID")>
	Public ReadOnly Property EventDelegate_EventID() As Guid
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.EventID
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_EventID_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_EventID", value) = False Then
				value = GetTextString("EventID", "Event ID")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_EventID_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_EventID")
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

	<VSEditor("tblEventDelegate", "PupilID")>
	Public ReadOnly Property EventDelegate_PupilID() As Guid
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.PupilID
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_PupilID_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_PupilID", value) = False Then
				value = GetTextString("PupilID", "Pupil ID")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_PupilID_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_PupilID")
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

	<VSEditor("tblEventDelegate", "Debtor")>
	Public ReadOnly Property EventDelegate_Debtor() As Guid
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.Debtor
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Debtor_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_Debtor", value) = False Then
				value = GetTextString("Debtor", "Debtor")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Debtor_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_Debtor")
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

	<VSEditor("tblEventDelegate", "Booker")>
	Public ReadOnly Property EventDelegate_Booker() As Guid
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.Booker
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Booker_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_Booker", value) = False Then
				value = GetTextString("Booker", "Booker")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Booker_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_Booker")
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

	''' <summary>
	''' Single-character status code of the delegate; EventDelegate_Status_Formatted turns it into
	''' display text.
	''' </summary>
	<VSEditor("tblEventDelegate", "Status", MaxLength:=1)>
	Public ReadOnly Property EventDelegate_Status() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "A"
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.Status
			End If
		End Get
	End Property
	''' <summary>
	''' Display text for the status. A user-supplied text wins; otherwise a Nothing status gives an
	''' empty string and each known letter maps to its phrase, so "W" gives "Waiting List".
	''' </summary>
	Public ReadOnly Property EventDelegate_Status_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_Status", value) = False Then
				If EventDelegate_Status Is Nothing Then
					value = ""
				Else
					Select Case EventDelegate_Status
						Case "A"
							value = "Active"
						Case "C"
							value = "Cancelled"
						Case "E"
							value = "Evaluation Required"
						Case "I"
							value = "Invited from Waiting List"
						Case "M"
							value = "Modification Requested"
						Case "O"
							value = "OfferedPlace"
						Case "P"
							value = "Rejected - Pending Cancellation"
						Case "R"
							value = "RequestedCancellation"
						Case "W"
							value = "Waiting List"
						' Any code outside the listed letters also gives an empty string, so an
						' unknown code shows no text rather than the raw letter.
						Case Else
							value = ""
					End Select
				End If
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_Status_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_Status", value) = False Then
				value = GetTextString("Status", "Status")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Status_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_Status")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						' Hidden in data mode when the code is empty or Nothing; an unlisted code
						' still counts as present, so the field can show with empty formatted
						' text.
						Return (EventDelegate_Status <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Start date. Nothing converts to the default Date, so with no lookup cached the getter
	''' returns that default instead of failing.
	''' </summary>
	<VSEditor("tblEventDelegate", "StartDate")>
	Public ReadOnly Property EventDelegate_StartDate() As Date
		Get
			If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.StartDate
			End If
		End Get
	End Property
	''' <summary>
	''' Fallback format is two-digit day, abbreviated month name and two-digit year, with month
	''' names taken from the UI culture. The date is not nullable, so with no lookup the default
	''' Date is formatted as well.
	''' </summary>
	Public ReadOnly Property EventDelegate_StartDate_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_StartDate", value) = False Then
				value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_StartDate)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_StartDate_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_StartDate", value) = False Then
				value = GetTextString("StartDate", "Start Date")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_StartDate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_StartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						' Comparing with Nothing tests against the default Date, so an uncached
						' lookup hides the field in data mode.
						Return (EventDelegate_StartDate <> Nothing)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Optional finish date; Nothing stays a value with HasValue False.
	''' </summary>
	<VSEditor("tblEventDelegate", "FinishDate")>
	Public ReadOnly Property EventDelegate_FinishDate() As Nullable(Of Date)
		Get
			If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.FinishDate
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_FinishDate_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_FinishDate", value) = False Then
				' Only a finish date with a value is formatted; otherwise value keeps its initial
				' empty string.
				If EventDelegate_FinishDate.HasValue Then value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_FinishDate)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_FinishDate_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_FinishDate", value) = False Then
				value = GetTextString("FinishDate", "Finish Date")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_FinishDate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_FinishDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_FinishDate.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "LeaveRequestDate")>
	Public ReadOnly Property EventDelegate_LeaveRequestDate() As Nullable(Of Date)
		Get
			If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.LeaveRequestDate
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_LeaveRequestDate_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_LeaveRequestDate", value) = False Then
				If EventDelegate_LeaveRequestDate.HasValue Then value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_LeaveRequestDate)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_LeaveRequestDate_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_LeaveRequestDate", value) = False Then
				value = GetTextString("LeaveRequestDate", "Leave Request Date")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_LeaveRequestDate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_LeaveRequestDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_LeaveRequestDate.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "LeaveRequestInfo", MaxLength:=1000)>
	Public ReadOnly Property EventDelegate_LeaveRequestInfo() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(LeaveRequestInfo Value)"
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.LeaveRequestInfo
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_LeaveRequestInfo_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_LeaveRequestInfo", value) = False Then
				value = GetTextString("LeaveRequestInfo", "Leave Request Info")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_LeaveRequestInfo_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_LeaveRequestInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_LeaveRequestInfo <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "LeaveReasonInfo", MaxLength:=1000)>
	Public ReadOnly Property EventDelegate_LeaveReasonInfo() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(LeaveReasonInfo Value)"
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.LeaveReasonInfo
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_LeaveReasonInfo_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_LeaveReasonInfo", value) = False Then
				value = GetTextString("LeaveReasonInfo", "Leave Reason Info")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_LeaveReasonInfo_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_LeaveReasonInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_LeaveReasonInfo <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "LeaveReason")>
	Public ReadOnly Property EventDelegate_LeaveReason() As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.LeaveReason
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_LeaveReason_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_LeaveReason", value) = False Then
				value = GetTextString("LeaveReason", "Leave Reason")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_LeaveReason_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_LeaveReason")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_LeaveReason.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Not nullable, so an uncached lookup gives the default Date here too.
	''' </summary>
	<VSEditor("tblEventDelegate", "ApplicationDateTime")>
	Public ReadOnly Property EventDelegate_ApplicationDateTime() As Date
		Get
			If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.ApplicationDateTime
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_ApplicationDateTime_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_ApplicationDateTime", value) = False Then
				' Although the property holds a date-time, the fallback format shows only the
				' date, so two applications on the same day format alike.
				value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ApplicationDateTime)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_ApplicationDateTime_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_ApplicationDateTime", value) = False Then
				value = GetTextString("ApplicationDateTime", "Application Date Time")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_ApplicationDateTime_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_ApplicationDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_ApplicationDateTime <> Nothing)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "ApplicationRef", MaxLength:=20)>
	Public ReadOnly Property EventDelegate_ApplicationRef() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(ApplicationRef Value)"
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.ApplicationRef
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_ApplicationRef_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_ApplicationRef", value) = False Then
				value = GetTextString("ApplicationRef", "Application Ref")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_ApplicationRef_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_ApplicationRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_ApplicationRef <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Optional link to a discount code; its _Visible property shows it in data mode only when it
	''' has a value.
	''' </summary>
	<VSEditor("tblEventDelegate", "DiscountCodeID")>
	Public ReadOnly Property EventDelegate_DiscountCodeID() As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DiscountCodeID
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DiscountCodeID_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_DiscountCodeID", value) = False Then
				value = GetTextString("DiscountCodeID", "Discount Code ID")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DiscountCodeID_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_DiscountCodeID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_DiscountCodeID.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "Bursary1")>
	Public ReadOnly Property EventDelegate_Bursary1() As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.Bursary1
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Bursary1_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_Bursary1", value) = False Then
				value = GetTextString("Bursary1", "Bursary 1")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Bursary1_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_Bursary1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_Bursary1.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "Bursary2")>
	Public ReadOnly Property EventDelegate_Bursary2() As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.Bursary2
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Bursary2_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_Bursary2", value) = False Then
				value = GetTextString("Bursary2", "Bursary 2")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Bursary2_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_Bursary2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_Bursary2.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Unlike EventExtra_VATCode, the delegate's VAT code is a plain Guid, so an uncached lookup
	''' yields the default Guid rather than an empty value; its _Visible property shows it in every
	''' view mode.
	''' </summary>
	<VSEditor("tblEventDelegate", "VATCode")>
	Public ReadOnly Property EventDelegate_VATCode() As Guid
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.VATCode
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_VATCode_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_VATCode", value) = False Then
				value = GetTextString("VATCode", "VATCode")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_VATCode_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_VATCode")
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

	<VSEditor("tblEventDelegate", "VATRate")>
	Public ReadOnly Property EventDelegate_VATRate() As Single
		Get
			If Bootstrapper.isDesignMode = True Then Return 1.0F
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.VATRate
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_VATRate_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_VATRate", value) = False Then
				value = GetTextString("VATRate", "VATRate")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_VATRate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_VATRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						' Nothing converts to 0 for Single, so this is a non-zero test: a rate of
						' 0 hides the field in data mode.
						Return (EventDelegate_VATRate <> Nothing)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The deposit amounts from here on follow one pattern: 0 through Nothing while uncached,
	''' current-culture currency text, and hidden at 0 in data mode.
	''' </summary>
	<VSEditor("tblEventDelegate", "DepositAmt")>
	Public ReadOnly Property EventDelegate_DepositAmt() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DepositAmt
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositAmt_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_DepositAmt", value) = False Then
				value = String.Format("{0:c}", EventDelegate_DepositAmt)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_DepositAmt_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_DepositAmt", value) = False Then
				value = GetTextString("DepositAmt", "Deposit Amt")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositAmt_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositAmt")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_DepositAmt <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "DepositDiscountCodeAmt")>
	Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DepositDiscountCodeAmt
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_DepositDiscountCodeAmt", value) = False Then
				value = String.Format("{0:c}", EventDelegate_DepositDiscountCodeAmt)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_DepositDiscountCodeAmt", value) = False Then
				value = GetTextString("DepositDiscountCodeAmt", "Deposit Discount Code Amt")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositDiscountCodeAmt")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_DepositDiscountCodeAmt <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "DepositBursary1Amt")>
	Public ReadOnly Property EventDelegate_DepositBursary1Amt() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DepositBursary1Amt
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositBursary1Amt_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_DepositBursary1Amt", value) = False Then
				value = String.Format("{0:c}", EventDelegate_DepositBursary1Amt)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_DepositBursary1Amt_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_DepositBursary1Amt", value) = False Then
				value = GetTextString("DepositBursary1Amt", "Deposit Bursary 1Amt")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositBursary1Amt_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositBursary1Amt")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_DepositBursary1Amt <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "DepositBursary2Amt")>
	Public ReadOnly Property EventDelegate_DepositBursary2Amt() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DepositBursary2Amt
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositBursary2Amt_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_DepositBursary2Amt", value) = False Then
				value = String.Format("{0:c}", EventDelegate_DepositBursary2Amt)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_DepositBursary2Amt_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_DepositBursary2Amt", value) = False Then
				value = GetTextString("DepositBursary2Amt", "Deposit Bursary 2Amt")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositBursary2Amt_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositBursary2Amt")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_DepositBursary2Amt <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "DepositGoodsValue")>
	Public ReadOnly Property EventDelegate_DepositGoodsValue() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DepositGoodsValue
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositGoodsValue_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_DepositGoodsValue", value) = False Then
				value = String.Format("{0:c}", EventDelegate_DepositGoodsValue)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_DepositGoodsValue_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_DepositGoodsValue", value) = False Then
				value = GetTextString("DepositGoodsValue", "Deposit Goods Value")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositGoodsValue_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositGoodsValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_DepositGoodsValue <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "DepositVATValue")>
	Public ReadOnly Property EventDelegate_DepositVATValue() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DepositVATValue
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositVATValue_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_DepositVATValue", value) = False Then
				value = String.Format("{0:c}", EventDelegate_DepositVATValue)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_DepositVATValue_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_DepositVATValue", value) = False Then
				value = GetTextString("DepositVATValue", "Deposit VATValue")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositVATValue_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositVATValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_DepositVATValue <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Optional transaction link for the deposit invoice, shown in data mode only when set.
	''' </summary>
	<VSEditor("tblEventDelegate", "DepositInvoiceTransID")>
	Public ReadOnly Property EventDelegate_DepositInvoiceTransID() As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DepositInvoiceTransID
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_DepositInvoiceTransID", value) = False Then
				value = GetTextString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositInvoiceTransID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_DepositInvoiceTransID.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The full-fee amounts from here mirror the deposit amounts above, with the same zero-hiding
	''' rule in data mode.
	''' </summary>
	<VSEditor("tblEventDelegate", "Fee")>
	Public ReadOnly Property EventDelegate_Fee() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.Fee
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Fee_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_Fee", value) = False Then
				value = String.Format("{0:c}", EventDelegate_Fee)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_Fee_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_Fee", value) = False Then
				value = GetTextString("Fee", "Fee")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Fee_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_Fee")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_Fee <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "DiscountCodeAmt")>
	Public ReadOnly Property EventDelegate_DiscountCodeAmt() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DiscountCodeAmt
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DiscountCodeAmt_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_DiscountCodeAmt", value) = False Then
				value = String.Format("{0:c}", EventDelegate_DiscountCodeAmt)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_DiscountCodeAmt_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_DiscountCodeAmt", value) = False Then
				value = GetTextString("DiscountCodeAmt", "Discount Code Amt")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_DiscountCodeAmt_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_DiscountCodeAmt")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_DiscountCodeAmt <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "Bursary1Amt")>
	Public ReadOnly Property EventDelegate_Bursary1Amt() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.Bursary1Amt
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Bursary1Amt_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_Bursary1Amt", value) = False Then
				value = String.Format("{0:c}", EventDelegate_Bursary1Amt)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_Bursary1Amt_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_Bursary1Amt", value) = False Then
				value = GetTextString("Bursary1Amt", "Bursary 1Amt")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Bursary1Amt_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_Bursary1Amt")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_Bursary1Amt <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "Bursary2Amt")>
	Public ReadOnly Property EventDelegate_Bursary2Amt() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.Bursary2Amt
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Bursary2Amt_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_Bursary2Amt", value) = False Then
				value = String.Format("{0:c}", EventDelegate_Bursary2Amt)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_Bursary2Amt_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_Bursary2Amt", value) = False Then
				value = GetTextString("Bursary2Amt", "Bursary 2Amt")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_Bursary2Amt_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_Bursary2Amt")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_Bursary2Amt <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "GoodsValue")>
	Public ReadOnly Property EventDelegate_GoodsValue() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.GoodsValue
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_GoodsValue_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_GoodsValue", value) = False Then
				value = String.Format("{0:c}", EventDelegate_GoodsValue)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_GoodsValue_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_GoodsValue", value) = False Then
				value = GetTextString("GoodsValue", "Goods Value")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_GoodsValue_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_GoodsValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_GoodsValue <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "VATValue")>
	Public ReadOnly Property EventDelegate_VATValue() As Decimal
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.VATValue
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_VATValue_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_VATValue", value) = False Then
				value = String.Format("{0:c}", EventDelegate_VATValue)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_VATValue_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_VATValue", value) = False Then
				value = GetTextString("VATValue", "VATValue")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_VATValue_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_VATValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_VATValue <> 0)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "InvoiceTransID")>
	Public ReadOnly Property EventDelegate_InvoiceTransID() As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.InvoiceTransID
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_InvoiceTransID_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_InvoiceTransID", value) = False Then
				value = GetTextString("InvoiceTransID", "Invoice Trans ID")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_InvoiceTransID_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_InvoiceTransID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_InvoiceTransID.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "InterestSource")>
	Public ReadOnly Property EventDelegate_InterestSource() As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.InterestSource
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_InterestSource_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_InterestSource", value) = False Then
				value = GetTextString("InterestSource", "Interest Source")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_InterestSource_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_InterestSource")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_InterestSource.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "AdditionalInformationForm")>
	Public ReadOnly Property EventDelegate_AdditionalInformationForm() As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.AdditionalInformationForm
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_AdditionalInformationForm_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_AdditionalInformationForm", value) = False Then
				value = GetTextString("AdditionalInformationForm", "Additional Information Form")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_AdditionalInformationForm_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_AdditionalInformationForm")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_AdditionalInformationForm.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "OfferDate")>
	Public ReadOnly Property EventDelegate_OfferDate() As Nullable(Of Date)
		Get
			If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.OfferDate
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_OfferDate_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_OfferDate", value) = False Then
				' Formats the offer date only when it has a value, in the same day, month and year
				' pattern as the other dates.
				If EventDelegate_OfferDate.HasValue Then value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_OfferDate)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_OfferDate_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_OfferDate", value) = False Then
				value = GetTextString("OfferDate", "Offer Date")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_OfferDate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_OfferDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_OfferDate.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "InviteDate")>
	Public ReadOnly Property EventDelegate_InviteDate() As Nullable(Of Date)
		Get
			If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.InviteDate
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_InviteDate_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_InviteDate", value) = False Then
				If EventDelegate_InviteDate.HasValue Then value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_InviteDate)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_InviteDate_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_InviteDate", value) = False Then
				value = GetTextString("InviteDate", "Invite Date")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_InviteDate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_InviteDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_InviteDate.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "ChangeRequestDate")>
	Public ReadOnly Property EventDelegate_ChangeRequestDate() As Nullable(Of Date)
		Get
			If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.ChangeRequestDate
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_ChangeRequestDate_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_ChangeRequestDate", value) = False Then
				If EventDelegate_ChangeRequestDate.HasValue Then value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ChangeRequestDate)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_ChangeRequestDate_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_ChangeRequestDate", value) = False Then
				value = GetTextString("ChangeRequestDate", "Change Request Date")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_ChangeRequestDate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_ChangeRequestDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return EventDelegate_ChangeRequestDate.HasValue
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEventDelegate", "ChangeRequestInfo", MaxLength:=1000)>
	Public ReadOnly Property EventDelegate_ChangeRequestInfo() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(ChangeRequestInfo Value)"
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.ChangeRequestInfo
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_ChangeRequestInfo_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_ChangeRequestInfo", value) = False Then
				value = GetTextString("ChangeRequestInfo", "Change Request Info")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_ChangeRequestInfo_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_ChangeRequestInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_ChangeRequestInfo <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Projections from here through EventDelegate_ServiceType come from the event itself
	''' (tblEvent), reached through the delegate lookup rather than through a lookup of their own.
	''' </summary>
	<VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
	Public ReadOnly Property EventDelegate_EventDsc() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(EventDsc Value)"
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.EventDsc
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_EventDsc_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_EventDsc", value) = False Then
				value = GetTextString("EventDsc", "Event")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_EventDsc_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_EventDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_EventDsc <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblEvent", "ServiceType")>
	Public ReadOnly Property EventDelegate_ServiceType() As Guid
		Get
			If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.ServiceType
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_ServiceType_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_ServiceType", value) = False Then
				value = GetTextString("ServiceType", "Service Type")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_ServiceType_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_ServiceType")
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

	''' <summary>
	''' Contact fields of the delegate (tblContact) start here, again read from the same delegate
	''' lookup.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property EventDelegate_FirstName() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(FirstName Value)"
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.FirstName
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_FirstName_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_FirstName", value) = False Then
				value = GetTextString("FirstName", "First Name")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_FirstName_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_FirstName <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property EventDelegate_LastName() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(LastName Value)"
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.LastName
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_LastName_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_LastName", value) = False Then
				value = GetTextString("LastName", "Last Name")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_LastName_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (EventDelegate_LastName <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Nothing converts to False for Boolean, so with no lookup cached the flag reads as False.
	''' </summary>
	<VSEditor("tblContact", "BlockAllCommunication")>
	Public ReadOnly Property EventDelegate_BlockAllCommunication() As Boolean
		Get
			If Bootstrapper.isDesignMode = True Then Return False
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.BlockAllCommunication
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_BlockAllCommunication_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_BlockAllCommunication", value) = False Then
				value = GetTextString("BlockAllCommunication", "Block All Communication")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_BlockAllCommunication_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_BlockAllCommunication")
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

	''' <summary>
	''' Transaction total for the delegate. The attribute names no table, and the Nullable(Of
	''' Decimal) type lets the lookup report no value at all.
	''' </summary>
	<VSEditor("", "TransValue")>
	Public ReadOnly Property EventDelegate_TransValue() As Nullable(Of Decimal)
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.TransValue
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_TransValue_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_TransValue", value) = False Then
				' With no value, String.Format receives Nothing and produces an empty string
				' instead of a currency amount.
				value = String.Format("{0:c}", EventDelegate_TransValue)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_TransValue_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_TransValue", value) = False Then
				value = GetTextString("TransValue", "Trans Value")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_TransValue_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_TransValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						' Comparing a Nullable(Of Decimal) without a value to 0 gives Nothing in
						' VB, which If treats as False, so a missing value falls through and shows
						' the field while a stored 0 hides it. Example: 0 gives False, Nothing
						' gives True, 15 gives True.
						If EventDelegate_TransValue = 0 Then Return False
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("", "PaidValue")>
	Public ReadOnly Property EventDelegate_PaidValue() As Nullable(Of Decimal)
		Get
			If Bootstrapper.isDesignMode = True Then Return New Decimal(1.0)
			Dim vm = EventDelegate_EventDelegateLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.PaidValue
			End If
		End Get
	End Property
	Public ReadOnly Property EventDelegate_PaidValue_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("EventDelegate_PaidValue", value) = False Then
				value = String.Format("{0:c}", EventDelegate_PaidValue)
			End If
			Return value
		End Get
	End Property

	Public ReadOnly Property EventDelegate_PaidValue_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("EventDelegate_PaidValue", value) = False Then
				value = GetTextString("PaidValue", "Paid Value")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property EventDelegate_PaidValue_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDelegate_PaidValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						' Same nullable rule as EventDelegate_TransValue_Visible: only a stored 0
						' hides the field in data mode.
						If EventDelegate_PaidValue = 0 Then Return False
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
	''' Lookup for the selected VAT code. Unlike the event lookups it never calls a service: it
	''' searches the VAT code list already in memory and caches the match in m_VATCode_VATCodeLK.
	''' </summary>
	Public Property VATCode_VATCodeLK() As LKVATCodeViewModel
		Get
			' No code selected means no lookup, whatever the cache holds.
			If VATCode.HasValue = False Then Return Nothing
			' When the parent record card is itself a VATCodeViewModel, that card's own lookup is
			' returned directly and neither the list nor VATCode's value is compared. GetType Is
			' compares exact types, so a subclass of VATCodeViewModel does not take this path.
			If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VATCodeViewModel) Then Return CType(Me.ParentCollection.ParentRecordCardViewModel, VATCodeViewModel).LKVATCodeViewModel
			' An attached item whose parent has no list, or a detached item with no list of its
			' own, has nothing to search and returns Nothing; these two checks also keep the loops
			' below off a Nothing list.
			If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.VATCodeLK Is Nothing Then Return Nothing
			If Me.ParentCollection Is Nothing AndAlso Me.VATCodeLK Is Nothing Then Return Nothing
			' The cache is reused while its ID matches VATCode. On a mismatch it is cleared first,
			' so a code missing from the list yields Nothing rather than the previous lookup.
			' Example: cache ID A and VATCode B with list [A, B] gives B; with list [A] gives
			' Nothing.
			If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
				m_VATCode_VATCodeLK = Nothing
				If Me.ParentCollection IsNot Nothing Then
					' Linear scan that stops at the first match, so with duplicate IDs the
					' earliest entry is used.
					For Each item In Me.ParentCollection.VATCodeLK
						If item.ID = VATCode Then
							m_VATCode_VATCodeLK = item
							Exit For
						End If
					Next
				Else
					For Each item In Me.VATCodeLK
						If item.ID = VATCode Then
							m_VATCode_VATCodeLK = item
							Exit For
						End If
					Next
				End If
			End If
			Return m_VATCode_VATCodeLK
		End Get
	  Set(ByVal value As LKVATCodeViewModel)
			m_VATCode_VATCodeLK = value
			' The VATCode Is Nothing clause is needed because comparing an empty Nullable(Of Guid)
			' with <> gives Nothing, which alone would not pass; with it, choosing a code when
			' none is set still writes the ID. Example: VATCode empty and lookup ID A gives
			' VATCode A; VATCode already A writes nothing.
			If m_VATCode_VATCodeLK Is Nothing = False AndAlso (VATCode <> m_VATCode_VATCodeLK.ID OrElse VATCode Is Nothing) Then
				VATCode = m_VATCode_VATCodeLK.ID
				' The VATCode setter has already flagged the model and item; this adds the parent
				' flag for an attached item and repeats the item flag otherwise.
				If Me.Attached Then
					ParentCollection.Modified = True
				Else
					Me.Modified = True
				End If
			End If
		End Set
	End Property
	Private m_VATCode_VATCodeLK As LKVATCodeViewModel

	''' <summary>
	''' Display text of the selected VAT code; Nothing when no code is set or the code is not in the
	''' list. LoadLookups announces this property once its list is in place.
	''' </summary>
	Public ReadOnly Property VATCode_DisplayName() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
			Dim vm = VATCode_VATCodeLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.DisplayName
			End If
		End Get
	End Property

	<VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
	Public ReadOnly Property VATCode_VATCodeDsc() As String
		Get
			If Bootstrapper.isDesignMode = True Then Return "(VATCodeDsc Value)"
			Dim vm = VATCode_VATCodeLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.VATCodeDsc
			End If
		End Get
	End Property
	Public ReadOnly Property VATCode_VATCodeDsc_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("VATCode_VATCodeDsc", value) = False Then
				value = GetTextString("VATCodeDsc", "VATCode")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property VATCode_VATCodeDsc_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						Return (VATCode_VATCodeDsc <> "")
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblVATCode", "VATRate")>
	Public ReadOnly Property VATCode_VATRate() As Single
		Get
			If Bootstrapper.isDesignMode = True Then Return 1.0F
			Dim vm = VATCode_VATCodeLK
			If vm Is Nothing Then
				Return Nothing
			Else
				Return vm.VATRate
			End If
		End Get
	End Property
	Public ReadOnly Property VATCode_VATRate_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("VATCode_VATRate", value) = False Then
				value = GetTextString("VATRate", "VATRate")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property VATCode_VATRate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VATCode_VATRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Data Then
						' Non-zero test on the code's rate: a code with rate 0, or no code found,
						' hides the field in data mode.
						Return (VATCode_VATRate <> Nothing)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblVATCode", "Archive")>
	Public ReadOnly Property VATCode_Archive() As Boolean
		Get
			If Bootstrapper.isDesignMode = True Then Return False
			Dim vm = VATCode_VATCodeLK
			If vm Is Nothing Then
				' Returns False through Nothing when no VAT code lookup is found.
				Return Nothing
			Else
				Return vm.Archive
			End If
		End Get
	End Property
	Public ReadOnly Property VATCode_Archive_Label() As String
		Get
			Dim value As String = ""
			If Me.UserGetLabelDsc("VATCode_Archive", value) = False Then
				value = GetTextString("Archive", "Archive")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property VATCode_Archive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VATCode_Archive")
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

	''' <summary>
	''' Design-time instance: an attached item in a fresh empty collection with a new empty model,
	''' so a designer can bind every property while the getters answer with their design-mode
	''' values.
	''' </summary>
	Public Shared ReadOnly Property EventDelegateExtraViewModel_DesignMode() As EventDelegateExtraViewModel
		Get
			Dim vm As New EventDelegateExtraViewModel(New EventDelegateExtraViewModelCollection(), True)
			Dim itm As New EventDelegateExtraModel
			' ItemModelBase is set directly, which is what the typed ItemModel setter does too.
			vm.ItemModelBase = itm
			Return vm
		End Get
	End Property

#Region " Get "
	''' <summary>
	''' Stores the requested ID on the item and then loads through the parameterless overload, which
	''' reads Me.ID.
	''' </summary>
	Public Overloads Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.ID = ID
		Return Await Me.GetItem(IncludeDependantsMask)
	End Function
	Public Overloads Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Dim Reply As ServerModelReplyContext(Of EventDelegateExtraModel)

		' The mask is stored even when no fetch follows.
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When UpdateRequired is False nothing is fetched and a new ServerReplyContext is
		' returned, leaving ItemModel as it was.
		If Me.UpdateRequired = False Then Return New ServerReplyContext

		' Only a standalone item loads its VAT code list, since attached items read the parent's
		' list through VATCodeLK. LookupsLoaded receives LoadLookups' result, which is False after
		' a failed lookup.
		If Me.ParentCollection Is Nothing Then
			Me.LookupsLoaded = Await Me.LoadLookups()
		End If
		Me.BeforeGetItem()
		Dim EventDelegateExtraProxy As New EventDelegateExtraProxy
		Reply = Await EventDelegateExtraProxy.GetEventDelegateExtraAsync(Me.ID, False)
		If Reply.Success = True Then
			' A successful reply without a model means the ID was not found; the reply is turned
			' into a failure with a message naming the ID, and the current ItemModel is kept.
			If Reply.Model Is Nothing Then
				Reply.ResultInformation = ""
				Reply.Success = False
				Reply.ErrorContext = New ErrorContext(String.Format("EventDelegateExtra with ID {0} not found", Me.ID), "", "")
				Return Reply.ToServerReplyContext
				Exit Function
			End If
			' The model is stored before LoadLinkedTables and AfterGetItem so both hooks see the
			' loaded record.
			Me.ItemModel = Reply.Model
			Me.LoadLinkedTables()
			Me.AfterGetItem()
			' An empty property name tells INotifyPropertyChanged listeners that all properties
			' changed, so every binding on this item re-reads after the load.
			Me.RaisePropertyChanged("")
			' Cleared last, after the hooks, so the freshly loaded record starts unmodified.
			Me.Modified = False
		End If
		Return Reply.ToServerReplyContext
	End Function
#End Region
#Region " Save "
	''' <summary>
	''' Saves through a chain where each step runs only if the previous reply succeeded: OKToSave,
	''' the before-update hook, the proxy update, then the after-update hook. The first failing
	''' reply is returned and the item stays modified.
	''' </summary>
	Public Overrides Async Function Save() As Task(Of ServerReplyContext)

		Dim Reply As ServerReplyContext
		Dim EventDelegateExtraProxy As EventDelegateExtraProxy

		Reply = Me.OKToSave()
		If Reply.Success = True Then
			Reply = Await Me.BeforeUpdateUserCode()
		End If
		If Reply.Success = True Then
			EventDelegateExtraProxy = New EventDelegateExtraProxy()
			' Sends the whole ItemModel; the proxy's reply replaces the earlier one, so a service
			' failure is what the caller receives.
			Reply = Await EventDelegateExtraProxy.UpdateEventDelegateExtraAsync(Me.ItemModel, False)
		End If
		If Reply.Success = True Then
			Reply = Await Me.AfterUpdateUserCode()
		End If
		If Reply.Success = True Then
			' Reaching here means the update branch ran, so EventDelegateExtraProxy was assigned
			' before it is handed to UpdateLKData.
			Me.Modified = False
			' The sync push runs only after the save fully succeeded, and its outcome does not
			' change the reply returned.
			Await Me.UpdateLKData(EventDelegateExtraProxy)
		End If
		Return Reply
	End Function
	''' <summary>
	''' Pushes the saved state to the sync store through the given proxy. Added or modified records
	''' send a copy of every stored field; deleted records send only the key; a record that is
	''' neither sends nothing. The added-or-modified test comes first, so it wins if both flags are
	''' set.
	''' </summary>
	Public Async Function UpdateLKData(ByVal EventDelegateExtraProxy As EventDelegateExtraProxy) As Task
		Dim syncEventDelegateExtra As syncEventDelegateExtraModel
		If Me.ItemModel.WasAddedOrModified = True Then
			syncEventDelegateExtra = New syncEventDelegateExtraModel
			' Each field is read through this item's property getters, which take it from
			' ItemModel.
			syncEventDelegateExtra.EventDelegateExtra = Me.EventDelegateExtra
			syncEventDelegateExtra.EventExtra = Me.EventExtra
			syncEventDelegateExtra.EventDelegate = Me.EventDelegate
			syncEventDelegateExtra.Cost = Me.Cost
			syncEventDelegateExtra.VATCode = Me.VATCode
			syncEventDelegateExtra.VATRate = Me.VATRate
			syncEventDelegateExtra.VATValue = Me.VATValue
			syncEventDelegateExtra.GoodsValue = Me.GoodsValue
			syncEventDelegateExtra.Notes = Me.Notes

			Await EventDelegateExtraProxy.UpdateEventDelegateExtraToSyncAsync(True, syncEventDelegateExtra, False)
		ElseIf Me.ItemModel.WasDeleted = True Then
			' A deletion is identified by the key alone.
			Await EventDelegateExtraProxy.DeleteEventDelegateExtraToSyncAsync(True, Me.EventDelegateExtra, False)
		End If
	End Function
#End Region

	''' <summary>
	''' Loads the VAT code list for a standalone item, wraps each returned model in a
	''' LKVATCodeViewModel and stores the list in VATCodeLK.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		Dim Reply As Models.ServerLKModelListReplyContext(Of LKVATCodeModel)
		' LookupsLoaded is set before the await, so a second call made while the first is waiting
		' does nothing; a failed load clears it again so a later call tries once more.
		If LookupsLoaded = False Then
			Me.LookupsLoaded = True
			Dim VATCodeProxy As New VATCodeProxy
			' ConfigureAwait(False) lets the rest of this method resume on a thread-pool thread,
			' so the VATCodeLK assignment, any error message and the change notices below may run
			' off the caller's thread.
			Reply = Await VATCodeProxy.VATCodeLookupAsync("", False).ConfigureAwait(False)
			Dim VATCodeList As New List(Of LKVATCodeViewModel)
			If Reply.Success = True Then
				For Each itm As LKVATCodeModel In Reply.ModelList
					VATCodeList.Add(New LKVATCodeViewModel With {.LKVATCodeModel = itm})
				Next
				' For a standalone item this sets the item's own list; for an attached item the
				' value is stored but VATCodeLK keeps returning the parent's list.
				VATCodeLK = VATCodeList
			Else
				' On failure an empty list is stored, so VATCode_VATCodeLK finds nothing and
				' AvailableVATCodeLK returns an empty list rather than Nothing.
				VATCodeLK = New List(Of LKVATCodeViewModel)
				BaseViewModel.DisplayErrorMessage("Lookup VATCode", Reply.ErrorContext, Nothing)
				Me.LookupsLoaded = False
			End If
			' Announced on both paths so lists and the selected code's display re-read whatever
			' list is now in place.
			Me.RaisePropertyChanged("AvailableVATCodeLK")
			Me.RaisePropertyChanged("VATCode_DisplayName")
			Me.RaisePropertyChanged("VATCode_VATCodeLK")
		End If
		' False is returned when the lookup call failed.
		Return Me.LookupsLoaded
	End Function

	''' <summary>
	''' Fetches the event extra lookup when the cache is missing or holds another ID. On failure the
	''' error is shown and the cache stays as it was, so the next read of EventExtra_EventExtraLK
	''' tries again.
	''' </summary>
	Public Async Function EnsureEventExtra_EventExtraLKLoaded() As Task
		Dim Reply As Models.ServerLKModelReplyContext(Of LKEventExtraModel)
		' Tested again here because the getter's test ran earlier; if a load has since filled a
		' matching cache, no second service call is made.
		If m_EventExtra_EventExtraLK Is Nothing OrElse m_EventExtra_EventExtraLK.ID <> EventExtra Then
			' Fetches by EventExtra as read at this moment; if the key changes during the wait,
			' the stored lookup carries the old ID and the next getter read starts another load.
			Reply = Await New EventExtraProxy().EventExtraLookupItemAsync(EventExtra, False)
			If Reply.Success = False Then
				BaseViewModel.DisplayErrorMessage("Lookup EventExtra", Reply.ErrorContext, Nothing)
			Else
				' The reply model is wrapped in a new view model and stored in the field,
				' bypassing the setter, so EventExtra is not written back and nothing is flagged
				' modified.
				m_EventExtra_EventExtraLK = New LKEventExtraViewModel With {.LKEventExtraModel = Reply.Model}
				RaisePropertyChanged("EventExtra_EventExtraLK")
				RaisePropertyChanged("EventExtra_DisplayName")
				' LookupPopulated is told which lookup arrived only after the change notices, so
				' its handling sees the new cache.
				LookupPopulated("EventExtra_EventExtraLK")
			End If
		End If
	End Function

	''' <summary>
	''' Same flow as EnsureEventExtra_EventExtraLKLoaded for the delegate lookup: fetch only when
	''' the cache is missing or stale, show the error and keep the cache on failure, otherwise store
	''' the wrapped model and announce the lookup and its display name.
	''' </summary>
	Public Async Function EnsureEventDelegate_EventDelegateLKLoaded() As Task
		Dim Reply As Models.ServerLKModelReplyContext(Of LKEventDelegateModel)
		If m_EventDelegate_EventDelegateLK Is Nothing OrElse m_EventDelegate_EventDelegateLK.ID <> EventDelegate Then
			Reply = Await New EventDelegateProxy().EventDelegateLookupItemAsync(EventDelegate, False)
			If Reply.Success = False Then
				BaseViewModel.DisplayErrorMessage("Lookup EventDelegate", Reply.ErrorContext, Nothing)
			Else
				' Stored in the field rather than through the setter, so loading never writes
				' EventDelegate or marks the item modified.
				m_EventDelegate_EventDelegateLK = New LKEventDelegateViewModel With {.LKEventDelegateModel = Reply.Model}
				RaisePropertyChanged("EventDelegate_EventDelegateLK")
				RaisePropertyChanged("EventDelegate_DisplayName")
				LookupPopulated("EventDelegate_EventDelegateLK")
			End If
		End If
	End Function


End Class
