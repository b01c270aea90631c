' Exposes one invoice line record to bound UI as a view model. Each field has a value property
' plus label, visibility and tooltip companions, and some also have a formatted-text or checkbox
' companion. Reads come from the loaded ItemModel when there is one, otherwise from
' LKDLInvoiceLineViewModel by field name. Writes reach only ItemModel, after which the model, the
' parent collection when attached, and this view model are all flagged as modified. Label,
' visibility, tooltip and formatting first ask user code through the UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip and UserGetFormattedValue hooks, and use built-in
' defaults only when the hook declines. The async methods fetch the record or its child items
' through the XperiosServer data proxy, keyed on TransLineID unless another ID is given.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

#Region "Properties"
#Disable Warning BC42325 ' Attribute 'VSEditor' is only valid on Classes, Modules, Structures and Interfaces, Enums.
#Region "Property Subsidy"
	''' <summary>
	''' Checkbox view of Subsidy, where checked means Subsidy is not Nothing. Unchecking clears
	''' Subsidy. Checking selects the first entry of AvailableSubsidyLK through Subsidy_SubsidyLK;
	''' if that list is empty, it only shows a message and leaves Subsidy as it was.
	''' </summary>
	Public Property Subsidy_IsChecked As Boolean
		Get
			Return Subsidy IsNot Nothing
		End Get
		Set(Value As Boolean)
			Dim OldValue As Boolean = Subsidy IsNot Nothing
			If Value = False Then
				Subsidy = Nothing
			Else
				If Me.AvailableSubsidyLK.Count = 0 Then
					' Nothing is selected on this path, so the getter keeps reporting the earlier
					' state, and the notifications raised below let a bound checkbox read that
					' state back.
					DisplayMessage("Select " & Subsidy_Label, "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
				Else
					Me.Subsidy_SubsidyLK = Me.AvailableSubsidyLK(0)
					RaisePropertyChanged("Subsidy_SubsidyLK")
				End If
			End If
			' These notifications and PropertyModified run on every set, whichever branch was
			' taken, and PropertyModified receives the checked state read before anything changed.
			RaisePropertyChanged("Subsidy_IsChecked")
			RaisePropertyChanged("Subsidy_Visible")
			PropertyModified("Subsidy_IsChecked", OldValue, True)
		End Set
	End Property
	''' <summary>
	''' Visibility resolves in a fixed order. User code can force False or True. CheckViewMode
	''' defers to the view mode: a new record hides the field until Subsidy has a value, and any
	''' other mode shows it. Any other hook result hides the field.
	''' </summary>
	Public ReadOnly Property Subsidy_Visible() As Boolean
		Get
			Dim CResult = UserCodeCheckVisibility("Subsidy")
			Select Case CResult
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
					'No User code check performed, make visibility depend number if a value is present
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewMode Then
						Return If(Me.Subsidy.HasValue = False, False, True)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Returns whatever UserDefinedToolTip gives for this field; no built-in default text is
	''' substituted.
	''' </summary>
	Public ReadOnly Property Subsidy_ToolTip() As String
		Get
			Dim Message As String = UserDefinedToolTip("Subsidy")
			If Message = "" Then Message = ""
			Return Message
		End Get
	End Property
#End Region
#Region "Property SubsidyAmt"
	''' <summary>
	''' When user code does not supply the text, the value is formatted with the current culture's
	''' currency format, e.g. 12.5 becomes "$12.50" under en-US.
	''' </summary>
	Public ReadOnly Property SubsidyAmt_Formatted() As String
		Get
			Dim FValue As String = ""
			If UserGetFormattedValue("SubsidyAmt", FValue) = False Then
				'No User code check performed, return property value unformatted.
				FValue = $"{SubsidyAmt:c}"
			End If
			Return FValue
		End Get
	End Property
	''' <summary>
	''' The attribute ties the property to column SubsidyAmt of tblDLInvoiceLine. In design mode the
	''' getter returns 1 so designers have a value. Otherwise the loaded ItemModel wins, then the LK
	''' view model looked up by field name, and with neither the Decimal default 0 is returned.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
	Public Property SubsidyAmt() As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then
				Return ItemModel.SubsidyAmt
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("SubsidyAmt")
			End If
			Return Nothing
		End Get
		Set(Value As Decimal)
			' The write lands only when ItemModel is loaded; a view model backed only by its LK
			' view model ignores the assignment.
			If ItemModel IsNot Nothing Then
				Dim OldValue As Decimal = ItemModel.SubsidyAmt
				' Change notifications fire only when ChangePropertyValue reports a change. The
				' modified flags and PropertyModified below run on every set, even when the same
				' value is assigned again.
				If ChangePropertyValue(ItemModel.SubsidyAmt, Value, "SubsidyAmt") Then
					RaisePropertyChanged("SubsidyAmt")
					RaisePropertyChanged("SubsidyAmt_Formatted")
				End If
				ItemModel.MarkAsModified()
				' An attached line also flags its parent collection, so the collection as a whole
				' reads as modified once any of its lines is edited.
				If Attached = True Then
					'MarkAsModified via the Parent
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified("SubsidyAmt", OldValue, True)
			End If
		End Set
	End Property
	''' <summary>
	''' When UserGetLabelDsc returns False, the label comes from the language string keyed
	''' SubsidyAmt, with "Subsidy Amt" as the default text.
	''' </summary>
	Public ReadOnly Property SubsidyAmt_Label() As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("SubsidyAmt", LabelDsc) = False Then
				'Use default values if no user code was executed
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property SubsidyAmt_Visible() As Boolean
		Get
			Dim CResult = UserCodeCheckVisibility("SubsidyAmt")
			Select Case CResult
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
					'No User code check performed, make visibility depend number if a value is present
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewMode Then
						' In new mode a zero amount counts as no value, so 0 hides the field and
						' 12.50 shows it; for a Decimal, comparing with Nothing means comparing
						' with 0.
						Return If(Me.SubsidyAmt = Nothing, False, True)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property SubsidyAmt_ToolTip() As String
		Get
			Dim Message As String = UserDefinedToolTip("SubsidyAmt")
			If Message = "" Then Message = ""
			Return Message
		End Get
	End Property
#End Region
#Region "Property SubsidyTransLineID"
	''' <summary>
	''' Nullable link to another transaction line. The getter passes a null from ItemModel through
	''' unchanged, so callers must handle Nothing. In design mode it returns a fixed Guid.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
	Public Property SubsidyTransLineID() As System.Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return If(ItemModel.SubsidyTransLineID.HasValue, ItemModel.SubsidyTransLineID, Nothing)
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of System.Nullable(Of Guid))("SubsidyTransLineID")
			End If
			Return Nothing
		End Get
		Set(Value As System.Nullable(Of Guid))
			If ItemModel IsNot Nothing Then
				Dim OldValue As System.Nullable(Of Guid) = ItemModel.SubsidyTransLineID
				If ChangePropertyValue(ItemModel.SubsidyTransLineID, Value, "SubsidyTransLineID") Then
					RaisePropertyChanged("SubsidyTransLineID")
					' Visibility and the lookup companion both depend on this value, so they are
					' refreshed together with it.
					RaisePropertyChanged("SubsidyTransLineID_Visible")
					RaisePropertyChanged("SubsidyTransLineID_SubsidyTransLineIDLK")
				End If
				ItemModel.MarkAsModified()
				If Attached = True Then
					'MarkAsModified via the Parent
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified("SubsidyTransLineID", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property SubsidyTransLineID_Label() As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("SubsidyTransLineID", LabelDsc) = False Then
				'Use default values if no user code was executed
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
			End If
			Return LabelDsc
		End Get
	End Property
	''' <summary>
	''' Unlike Subsidy_IsChecked, checking this box assigns no value. Only unchecking acts, by
	''' clearing SubsidyTransLineID through its setter, and that setter does nothing without
	''' ItemModel.
	''' </summary>
	Public Property SubsidyTransLineID_IsChecked As Boolean
		Get
			Return SubsidyTransLineID IsNot Nothing
		End Get
		Set(Value As Boolean)
			Dim OldValue As Boolean = SubsidyTransLineID IsNot Nothing
			If Value = False Then SubsidyTransLineID = Nothing
			RaisePropertyChanged("SubsidyTransLineID_IsChecked")
			RaisePropertyChanged("SubsidyTransLineID_Visible")
			PropertyModified("SubsidyTransLineID_IsChecked", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property SubsidyTransLineID_Visible() As Boolean
		Get
			Dim CResult = UserCodeCheckVisibility("SubsidyTransLineID")
			Select Case CResult
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
					'No User code check performed, make visibility depend number if a value is present
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewMode Then
						' In new mode the field stays hidden while the link is null and appears
						' once a Guid is set.
						Return If(Me.SubsidyTransLineID.HasValue = False, False, True)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property SubsidyTransLineID_ToolTip() As String
		Get
			Dim Message As String = UserDefinedToolTip("SubsidyTransLineID")
			If Message = "" Then Message = ""
			Return Message
		End Get
	End Property
#End Region
#Region "Property TransID"
	''' <summary>
	''' Overrides the base TransID, so code in the base class that reads or writes TransID reaches
	''' this line's column.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "TransID")>
	Public Overrides Property TransID() As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.TransID
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Guid)("TransID")
			End If
			Return Nothing
		End Get
		Set(Value As Guid)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Guid = ItemModel.TransID
				If ChangePropertyValue(ItemModel.TransID, Value, "TransID") Then
					RaisePropertyChanged("TransID")
					RaisePropertyChanged("TransID_TransIDLK")
				End If
				ItemModel.MarkAsModified()
				If Attached = True Then
					'MarkAsModified via the Parent
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified("TransID", OldValue, True)
			End If
		End Set
	End Property
	Public Overrides ReadOnly Property TransID_Label() As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("TransID", LabelDsc) = False Then
				'Use default values if no user code was executed
                LabelDsc = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
			End If
			Return LabelDsc
		End Get
	End Property
	Public Overrides ReadOnly Property TransID_Visible() As Boolean
		Get
			Dim CResult = UserCodeCheckVisibility("TransID")
			Select Case CResult
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				' Both view-mode branches return True, so TransID is shown whenever user code
				' returns CheckViewMode or ReturnTrue.
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
					'No User code check performed, make visibility depend number if a value is present
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewMode Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public Overrides ReadOnly Property TransID_ToolTip() As String
		Get
			Dim Message As String = UserDefinedToolTip("TransID")
			If Message = "" Then Message = ""
			Return Message
		End Get
	End Property
#End Region
#Region "Property TransLineID"
	''' <summary>
	''' Key used by the async lookups below. When no ItemModel is loaded, the LK fallback reads the
	''' field named "ID" rather than "TransLineID".
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "TransLineID")>
	Public Property TransLineID() As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.TransLineID
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Guid)("ID")
			End If
			Return Nothing
		End Get
		Set(Value As Guid)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Guid = ItemModel.TransLineID
				If ChangePropertyValue(ItemModel.TransLineID, Value, "TransLineID") Then
					RaisePropertyChanged("TransLineID")
					' The lookup companion depends on this value, so it is refreshed together with
					' it.
					RaisePropertyChanged("TransLineID_TransLineIDLK")
				End If
				ItemModel.MarkAsModified()
				If Attached = True Then
					'MarkAsModified via the Parent
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified("TransLineID", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property TransLineID_Label() As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("TransLineID", LabelDsc) = False Then
				'Use default values if no user code was executed
                LabelDsc = XperiosLanguage.GetLanguageString("TransLineID", "Trans Line ID")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property TransLineID_Visible() As Boolean
		Get
			Dim CResult = UserCodeCheckVisibility("TransLineID")
			Select Case CResult
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
					'No User code check performed, make visibility depend number if a value is present
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewMode Then
						' Shown in every view mode unless user code forces it off.
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TransLineID_ToolTip() As String
		Get
			Dim Message As String = UserDefinedToolTip("TransLineID")
			If Message = "" Then Message = ""
			Return Message
		End Get
	End Property
#End Region
#Region "Property TransLineNo"
	''' <summary>
	''' Integer line number. In design mode the getter returns 1; with neither ItemModel nor LK view
	''' model it returns 0.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "TransLineNo")>
	Public Property TransLineNo() As Integer
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then
				Return ItemModel.TransLineNo
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Integer)("TransLineNo")
			End If
			Return Nothing
		End Get
		Set(Value As Integer)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Integer = ItemModel.TransLineNo
				If ChangePropertyValue(ItemModel.TransLineNo, Value, "TransLineNo") Then
					RaisePropertyChanged("TransLineNo")
				End If
				ItemModel.MarkAsModified()
				If Attached = True Then
					'MarkAsModified via the Parent
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified("TransLineNo", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property TransLineNo_Label() As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("TransLineNo", LabelDsc) = False Then
				'Use default values if no user code was executed
                LabelDsc = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property TransLineNo_Visible() As Boolean
		Get
			Dim CResult = UserCodeCheckVisibility("TransLineNo")
			Select Case CResult
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
					'No User code check performed, make visibility depend number if a value is present
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewMode Then
						' Zero counts as unset in new mode, so line number 0 hides the field and 3
						' shows it.
						Return If(Me.TransLineNo = Nothing, False, True)
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TransLineNo_ToolTip() As String
		Get
			Dim Message As String = UserDefinedToolTip("TransLineNo")
			If Message = "" Then Message = ""
			Return Message
		End Get
	End Property
#End Region
#Region "Property VATCode"
	''' <summary>
	''' Guid reference. The VATCode_VATCodeLK companion is refreshed whenever this value changes.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "VATCode")>
	Public Property VATCode() As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.VATCode
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Guid)("VATCode")
			End If
			Return Nothing
		End Get
		Set(Value As Guid)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Guid = ItemModel.VATCode
				If ChangePropertyValue(ItemModel.VATCode, Value, "VATCode") Then
					RaisePropertyChanged("VATCode")
					RaisePropertyChanged("VATCode_VATCodeLK")
				End If
				ItemModel.MarkAsModified()
				If Attached = True Then
					'MarkAsModified via the Parent
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified("VATCode", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property VATCode_Label() As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("VATCode", LabelDsc) = False Then
				'Use default values if no user code was executed
                LabelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property VATCode_Visible() As Boolean
		Get
			Dim CResult = UserCodeCheckVisibility("VATCode")
			Select Case CResult
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
					'No User code check performed, make visibility depend number if a value is present
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewMode Then
						' Shown in every view mode unless user code forces it off.
						Return True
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
			Dim Message As String = UserDefinedToolTip("VATCode")
			If Message = "" Then Message = ""
			Return Message
		End Get
	End Property
#End Region
#Region "Property VATRate"
	''' <summary>
	''' The fallback uses plain Single text with no format specifier, e.g. 20 gives "20" and 17.5
	''' gives "17.5", using the culture's decimal separator.
	''' </summary>
	Public ReadOnly Property VATRate_Formatted() As String
		Get
			Dim FValue As String = ""
			If UserGetFormattedValue("VATRate", FValue) = False Then
				'No User code check performed, return property value unformatted.
				FValue = $"{VATRate}"
			End If
			Return FValue
		End Get
	End Property
	''' <summary>
	''' Single-precision rate. Only VATRate and VATRate_Formatted are refreshed when it changes; the
	''' setter does not touch VATValue.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "VATRate")>
	Public Property VATRate() As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then
				Return ItemModel.VATRate
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Single)("VATRate")
			End If
			Return Nothing
		End Get
		Set(Value As Single)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Single = ItemModel.VATRate
				If ChangePropertyValue(ItemModel.VATRate, Value, "VATRate") Then
					RaisePropertyChanged("VATRate")
					RaisePropertyChanged("VATRate_Formatted")
				End If
				ItemModel.MarkAsModified()
				If Attached = True Then
					'MarkAsModified via the Parent
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified("VATRate", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property VATRate_Label() As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("VATRate", LabelDsc) = False Then
				'Use default values if no user code was executed
                LabelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property VATRate_Visible() As Boolean
		Get
			Dim CResult = UserCodeCheckVisibility("VATRate")
			Select Case CResult
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
					'No User code check performed, make visibility depend number if a value is present
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewMode Then
						' A rate of 0 hides the field in new mode, and any non-zero rate shows it.
						Return If(Me.VATRate = Nothing, False, True)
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
			Dim Message As String = UserDefinedToolTip("VATRate")
			If Message = "" Then Message = ""
			Return Message
		End Get
	End Property
#End Region
#Region "Property VATValue"
	''' <summary>
	''' Same currency fallback as SubsidyAmt_Formatted, e.g. 3.75 becomes "$3.75" under en-US.
	''' </summary>
	Public ReadOnly Property VATValue_Formatted() As String
		Get
			Dim FValue As String = ""
			If UserGetFormattedValue("VATValue", FValue) = False Then
				'No User code check performed, return property value unformatted.
				FValue = $"{VATValue:c}"
			End If
			Return FValue
		End Get
	End Property
	''' <summary>
	''' Decimal amount read from ItemModel, then from the LK view model, else 0; in design mode it
	''' returns 1.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "VATValue")>
	Public Property VATValue() As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then
				Return ItemModel.VATValue
			ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
				Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("VATValue")
			End If
			Return Nothing
		End Get
		Set(Value As Decimal)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Decimal = ItemModel.VATValue
				If ChangePropertyValue(ItemModel.VATValue, Value, "VATValue") Then
					RaisePropertyChanged("VATValue")
					RaisePropertyChanged("VATValue_Formatted")
				End If
				ItemModel.MarkAsModified()
				If Attached = True Then
					'MarkAsModified via the Parent
					ParentCollection.Modified = True
				End If
				Modified = True
				PropertyModified("VATValue", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property VATValue_Label() As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("VATValue", LabelDsc) = False Then
				'Use default values if no user code was executed
                LabelDsc = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property VATValue_Visible() As Boolean
		Get
			Dim CResult = UserCodeCheckVisibility("VATValue")
			Select Case CResult
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
					'No User code check performed, make visibility depend number if a value is present
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NewMode Then
						' A VAT value of 0 hides the field in new mode.
						Return If(Me.VATValue = Nothing, False, True)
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
			Dim Message As String = UserDefinedToolTip("VATValue")
			If Message = "" Then Message = ""
			Return Message
		End Get
	End Property
#End Region
#Enable Warning BC42325 ' Attribute 'VSEditor' is only valid on Classes, Modules, Structures and Interfaces, Enums.
#End Region
#Region "Properties LK"
	''' <summary>
	''' Typed access to the LK view model held in LKViewModel. The value getters fall back to it
	''' when no ItemModel is loaded, and it may be Nothing.
	''' </summary>
	Public ReadOnly Property LKDLInvoiceLineViewModel() As LKDLInvoiceLineViewModel
		Get
			Return Me.LKViewModel
		End Get
	End Property
#End Region
#Region "Constructors"
	''' <summary>
	''' Either ItemModel or LKViewModel serves as the data source. Passing neither leaves the
	''' getters returning defaults and the setters doing nothing.
	''' </summary>
	Public Sub New(ByVal ParentCollection As ContactLedgerViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
		' The parent is stored before the attach step because that step adds this line to the
		' parent's VmList.
		MyBase.ParentListCollection = ParentCollection
		Me.ItemModelBase = ItemModel
		Me.LKViewModel = LKViewModel
		Me.Attached = Attach
		Me.ComplexViewModel = ComplexViewModel
		' Only attached lines join VmList; detached ones keep the parent reference but do not flag
		' it as modified when edited.
		If Attach = True Then
			Me.ParentCollection.VmList.Add(Me)
		End If
		Me.ItemTypeDsc = "DLInvoiceLines"
		' Runs last, after the parent, model, view model, flags and type description are all set.
		Call InitialiseViewModel()
	End Sub
#End Region
#Region "Methods"
    ''' <summary>
    ''' Shadows the base method. It looks up the record by this line's TransLineID without a
    ''' dependants mask and returns the server reply without storing it on this view model.
    ''' </summary>
    Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Dim XServer = XperiosServer
        Dim Reply = Await XServer.DataProxy.FindByIDAsync(Of DLInvoiceLineModel)(Me.TransLineID)
        Return Reply
    End Function
    ''' <summary>
    ''' Same lookup keyed on TransLineID, passing IncludeDependantsMask through to the proxy; the
    ''' default of 0 requests no dependants.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Dim XServer = XperiosServer
		Dim Reply = Await XServer.DataProxy.FindByIDAsync(Of DLInvoiceLineModel)(Me.TransLineID, IncludeDependantsMask)
		Return Reply
	End Function
	''' <summary>
	''' Overload taking any ID, which need not be this line's, so it can fetch another line record
	''' through this view model.
	''' </summary>
	Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Dim XServer = XperiosServer
		Dim Reply = Await XServer.DataProxy.FindByIDAsync(Of DLInvoiceLineModel)(ID, IncludeDependantsMask)
		Return Reply
	End Function
	''' <summary>
	''' Loads the child items of the current ItemModel through the proxy. ItemModel is passed as it
	''' stands, so it should be loaded before this call.
	''' </summary>
	Protected Friend Shadows Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
		Dim XServer = XperiosServer
        Dim Reply = Await XServer.DataProxy.LoadChildItemsAsync(Of DLInvoiceLineModel)(Me.ItemModel)
		Return Reply
	End Function
#End Region
End Class
