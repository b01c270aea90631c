' Wraps a single Debtor_SelectFinancialSummaryModel as a list item inside a
' Debtor_SelectFinancialSummaryViewModelCollection and exposes five fields: debtor balance, last
' card payment status, last invoice date, last payment date and scheduled payments. Reads pass
' straight through to ItemModel. Writes go through ChangePropertyValue, raise change
' notifications, then flag the model, the item and (when attached) the parent collection as
' modified before reporting the old value to PropertyModified. Labels, formatted text, visibility
' and tooltips each ask a base-class user hook first and fall back to built-in defaults. In design
' mode the parent link is skipped and getters return fixed sample values.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Threading

Public Class Debtor_SelectFinancialSummaryViewModel
	Inherits ListItemBaseViewModel

	Public ReadOnly Property ParentCollection() As Debtor_SelectFinancialSummaryViewModelCollection
		Get
			' CType throws if ParentListCollection holds a different collection type, and yields
			' Nothing when no parent was set (design mode).
			Return CType(Me.ParentListCollection, Debtor_SelectFinancialSummaryViewModelCollection)
		End Get
	End Property

	Public Property ItemModel() As Debtor_SelectFinancialSummaryModel
		Get
			' The typed model is only a cast view of the base ItemModelBase slot, so setting
			' either one changes both.
			Return CType(MyBase.ItemModelBase, Debtor_SelectFinancialSummaryModel)
		End Get
		Set(value As Debtor_SelectFinancialSummaryModel)
			MyBase.ItemModelBase = value
		End Set
	End Property

#Region " DebtorBalance "

	Public ReadOnly Property DebtorBalance_Formatted() As String
		Get
			Dim Formatted As String = ""
			' A True result from the hook means it supplied the text; otherwise the balance is
			' formatted as currency in the thread's current culture, e.g. 1234.5 becomes
			' "$1,234.50" under en-US.
			If UserGetFormattedValue("DebtorBalance", Formatted) = False Then
				Formatted = String.Format("{0:c}", Me.DebtorBalance)
			End If
			Return Formatted
		End Get
	End Property
	<VSEditor("", "DebtorBalance")>
	Public Property DebtorBalance() As Decimal
		Get
			' The designer gets a sample value of 1 so bound controls show something.
			If Bootstrapper.IsDesignMode = True Then Return 1 ' Design Mode Text
			' Return Nothing from a Decimal property yields 0, so an item without a model reads as
			' a zero balance.
			If ItemModel Is Nothing Then Return Nothing
			Return Me.ItemModel.DebtorBalance
		End Get
		Set(value As Decimal)
			If Me.ItemModel Is Nothing Then Exit Property
			' The old value is captured before ChangePropertyValue runs so that PropertyModified
			' receives the value from before the edit.
			Dim oldValue As Decimal = Me.ItemModel.DebtorBalance
			' The setter never assigns the model itself; the new value reaches ItemModel only
			' through ChangePropertyValue, and the notifications fire only when it reports a
			' change.
			If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.DebtorBalance, value, "DebtorBalance") = True Then
				RaisePropertyChanged("DebtorBalance")
				RaisePropertyChanged("DebtorBalance_Formatted")
			End If
			' Dirty marking runs whether or not the value actually changed, so assigning the same
			' amount still flags the model, the item and the collection as modified.
			Me.ItemModel.MarkAsModified()
			' Only attached items push the dirty state up to their collection.
			If Me.Attached = True Then Me.ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified("DebtorBalance", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property DebtorBalance_Label() As String
		Get
			Dim Label As String = ""
			' Falls back to a language-table lookup keyed by the field name, with "Debtor Balance"
			' as the default text.
			If UserGetLabelDsc("DebtorBalance", Label) = False Then Label = XperiosLanguage.GetLanguageString("DebtorBalance", "Debtor Balance")
			Return Label
		End Get
	End Property
	Public ReadOnly Property DebtorBalance_Visible() As Boolean
		Get
			' Hide and Show are absolute. HideEmpty hides the field only in view mode when the
			' balance is 0 and shows it in any other mode. Any other enum value hides it.
			Select Case Me.UserCodeCheckVisibility("DebtorBalance")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHideEmpty
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeView Then
						If Me.DebtorBalance = 0 Then Return False
						Return True
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property DebtorBalance_ToolTip() As String
		Get
			Dim ToolTip As String = Me.UserDefinedToolTip("DebtorBalance")
			' An empty user tooltip is replaced by a fixed prompt.
			If ToolTip = "" Then ToolTip = "Enter DebtorBalance"
			Return ToolTip
		End Get
	End Property
#End Region
#Region " LastCardPaymentStatus "
	''' <summary>
	''' The one-character limit matches the single-letter codes that LastCardPaymentStatus_Formatted
	''' decodes.
	''' </summary>
	<VSEditor("", "LastCardPaymentStatus", MaxLength:=1)>
	Public Property LastCardPaymentStatus() As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(LastCardPaymentStatus Value)" ' Design Mode Text
			If ItemModel Is Nothing Then Return Nothing
			Return Me.ItemModel.LastCardPaymentStatus
		End Get
		Set(value As String)
			' A Nothing assignment is ignored completely: no change, no notification and no dirty
			' flag. Use "" to clear the code.
			If value Is Nothing Then Exit Property
			If Me.ItemModel Is Nothing Then Exit Property
			Dim oldValue As String = Me.ItemModel.LastCardPaymentStatus
			If Me.ChangePropertyValue(Of String)(Me.ItemModel.LastCardPaymentStatus, value, "LastCardPaymentStatus") = True Then
				RaisePropertyChanged("LastCardPaymentStatus")
				' The decoded text in LastCardPaymentStatus_Formatted depends on this code, so it
				' is refreshed together with it.
				RaisePropertyChanged("LastCardPaymentStatus_Formatted")
			End If
			Me.ItemModel.MarkAsModified()
			If Me.Attached = True Then Me.ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified("LastCardPaymentStatus", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LastCardPaymentStatus_Label() As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("LastCardPaymentStatus", Label) = False Then Label = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
			Return Label
		End Get
	End Property
	Public ReadOnly Property LastCardPaymentStatus_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("LastCardPaymentStatus")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHideEmpty
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeView Then
						' In VB, a Nothing string compares equal to "", so a missing status is
						' also hidden in view mode.
						If Me.LastCardPaymentStatus = "" Then Return False
						Return True
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property LastCardPaymentStatus_ToolTip() As String
		Get
			Dim ToolTip As String = Me.UserDefinedToolTip("LastCardPaymentStatus")
			If ToolTip = "" Then ToolTip = "Enter LastCardPaymentStatus"
			Return ToolTip
		End Get
	End Property
#End Region

#Region " LastInvoice "

	Public ReadOnly Property LastInvoice_Formatted() As String
		Get
			Dim Formatted As String = ""
			If UserGetFormattedValue("LastInvoice", Formatted) = False Then
				' A null date gives an empty string. Otherwise the date renders as two-digit day,
				' abbreviated month name from the UI culture and two-digit year, separated by
				' hyphens.
				If Me.LastInvoice.HasValue = True Then Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LastInvoice)
			End If
			Return Formatted
		End Get
	End Property
	<VSEditor("", "LastInvoice")>
	Public Property LastInvoice() As Date?
		Get
			' CDate parses the literal with the current culture; this path runs only in the
			' designer.
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000") ' Design Mode Text
			If ItemModel Is Nothing Then Return Nothing
			If Me.ItemModel.LastInvoice.HasValue = False Then Return Nothing
			Return Me.ItemModel.LastInvoice
		End Get
		Set(value As Date?)
			If Me.ItemModel Is Nothing Then Exit Property
			Dim oldValue As Date? = Me.ItemModel.LastInvoice
			If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.LastInvoice, value, "LastInvoice") = True Then
				RaisePropertyChanged("LastInvoice")
				RaisePropertyChanged("LastInvoice_Formatted")
				' LastInvoice_Visible is also notified because HideEmpty visibility depends on
				' whether the date has a value.
				RaisePropertyChanged("LastInvoice_Visible")
			End If
			Me.ItemModel.MarkAsModified()
			If Me.Attached = True Then Me.ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified("LastInvoice", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LastInvoice_Label() As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("LastInvoice", Label) = False Then Label = XperiosLanguage.GetLanguageString("LastInvoice", "Last Invoice")
			Return Label
		End Get
	End Property

	''' <summary>
	''' The checkbox mirrors whether a date exists. Checking it assigns today's date with the time
	''' stripped, even if a date was already present; unchecking clears it. Both go through the
	''' LastInvoice setter, so model updates and dirty flags follow.
	''' </summary>
	Public Property LastInvoice_IsChecked() As Boolean
		Get
			Return (Me.LastInvoice.HasValue = True)
		End Get
		Set(value As Boolean)
			' The prior checked state is recorded before LastInvoice is reassigned, because the
			' reassignment changes HasValue.
			Dim oldValue = (Me.LastInvoice.HasValue = True)
			If value = False Then
				Me.LastInvoice = Nothing
			Else
				Me.LastInvoice = System.DateTime.Now.Date
			End If
			' These notifications fire on every assignment, even when the checked state did not
			' change.
			RaisePropertyChanged("LastInvoice_IsChecked")
			RaisePropertyChanged("LastInvoice_Visible")
			PropertyModified("LastInvoice_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LastInvoice_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("LastInvoice")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHideEmpty
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeView Then
						If Me.LastInvoice.HasValue = False Then Return False
						Return True
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property LastInvoice_ToolTip() As String
		Get
			Dim ToolTip As String = Me.UserDefinedToolTip("LastInvoice")
			If ToolTip = "" Then ToolTip = "Enter LastInvoice"
			Return ToolTip
		End Get
	End Property
#End Region
#Region " LastPayment "

	Public ReadOnly Property LastPayment_Formatted() As String
		Get
			Dim Formatted As String = ""
			If UserGetFormattedValue("LastPayment", Formatted) = False Then
				' Follows the same null-to-empty rule and day-month-year pattern as
				' LastInvoice_Formatted.
				If Me.LastPayment.HasValue = True Then Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LastPayment)
			End If
			Return Formatted
		End Get
	End Property
	<VSEditor("", "LastPayment")>
	Public Property LastPayment() As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000") ' Design Mode Text
			If ItemModel Is Nothing Then Return Nothing
			If Me.ItemModel.LastPayment.HasValue = False Then Return Nothing
			Return Me.ItemModel.LastPayment
		End Get
		Set(value As Date?)
			If Me.ItemModel Is Nothing Then Exit Property
			Dim oldValue As Date? = Me.ItemModel.LastPayment
			' LastPayment_Visible is included because its HideEmpty branch tests HasValue.
			If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.LastPayment, value, "LastPayment") = True Then
				RaisePropertyChanged("LastPayment")
				RaisePropertyChanged("LastPayment_Formatted")
				RaisePropertyChanged("LastPayment_Visible")
			End If
			Me.ItemModel.MarkAsModified()
			If Me.Attached = True Then Me.ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified("LastPayment", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LastPayment_Label() As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("LastPayment", Label) = False Then Label = XperiosLanguage.GetLanguageString("LastPayment", "Last Payment")
			Return Label
		End Get
	End Property

	''' <summary>
	''' Works the same way as LastInvoice_IsChecked: True stamps today's date, False clears it, and
	''' both route through the LastPayment setter.
	''' </summary>
	Public Property LastPayment_IsChecked() As Boolean
		Get
			Return (Me.LastPayment.HasValue = True)
		End Get
		Set(value As Boolean)
			Dim oldValue = (Me.LastPayment.HasValue = True)
			If value = False Then
				Me.LastPayment = Nothing
			Else
				Me.LastPayment = System.DateTime.Now.Date
			End If
			RaisePropertyChanged("LastPayment_IsChecked")
			RaisePropertyChanged("LastPayment_Visible")
			PropertyModified("LastPayment_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LastPayment_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("LastPayment")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHideEmpty
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeView Then
						' A missing payment date hides the field only in view mode under
						' HideEmpty.
						If Me.LastPayment.HasValue = False Then Return False
						Return True
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property LastPayment_ToolTip() As String
		Get
			Dim ToolTip As String = Me.UserDefinedToolTip("LastPayment")
			If ToolTip = "" Then ToolTip = "Enter LastPayment"
			Return ToolTip
		End Get
	End Property
#End Region
#Region " ScheduledPayments "

	Public ReadOnly Property ScheduledPayments_Formatted() As String
		Get
			Dim Formatted As String = ""
			If UserGetFormattedValue("ScheduledPayments", Formatted) = False Then
				' Formatted as currency in the current culture when no user formatting is
				' supplied.
				Formatted = String.Format("{0:c}", Me.ScheduledPayments)
			End If
			Return Formatted
		End Get
	End Property
	<VSEditor("", "ScheduledPayments")>
	Public Property ScheduledPayments() As Decimal
		Get
			If Bootstrapper.IsDesignMode = True Then Return 1 ' Design Mode Text
			' Yields 0 when no model is attached, because Nothing converts to zero for Decimal.
			If ItemModel Is Nothing Then Return Nothing
			Return Me.ItemModel.ScheduledPayments
		End Get
		Set(value As Decimal)
			If Me.ItemModel Is Nothing Then Exit Property
			Dim oldValue As Decimal = Me.ItemModel.ScheduledPayments
			If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.ScheduledPayments, value, "ScheduledPayments") = True Then
				RaisePropertyChanged("ScheduledPayments")
				RaisePropertyChanged("ScheduledPayments_Formatted")
			End If
			Me.ItemModel.MarkAsModified()
			' The dirty flag reaches the collection only if this item was attached when it was
			' constructed.
			If Me.Attached = True Then Me.ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified("ScheduledPayments", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property ScheduledPayments_Label() As String
		Get
			Dim Label As String = ""
			If UserGetLabelDsc("ScheduledPayments", Label) = False Then Label = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
			Return Label
		End Get
	End Property
	Public ReadOnly Property ScheduledPayments_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ScheduledPayments")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHideEmpty
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeView Then
						' A zero amount counts as empty for HideEmpty in view mode.
						If Me.ScheduledPayments = 0 Then Return False
						Return True
					End If
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ScheduledPayments_ToolTip() As String
		Get
			Dim ToolTip As String = Me.UserDefinedToolTip("ScheduledPayments")
			If ToolTip = "" Then ToolTip = "Enter ScheduledPayments"
			Return ToolTip
		End Get
	End Property
#End Region

	''' <summary>
	''' Delegates to the owning collection and returns Nothing for an item that has no parent, such
	''' as one built in design mode.
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
		Get
			If Me.ParentCollection Is Nothing Then Return Nothing
			Return Me.ParentCollection.ParentUpdateableViewModel
		End Get
	End Property
	Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
		Get
			If Me.ParentCollection Is Nothing Then Return Nothing
			Return Me.ParentCollection.ParentContainerViewModel
		End Get
	End Property

	''' <summary>
	''' The parent must be stored before Attach is evaluated, because ParentCollection reads
	''' ParentListCollection when the item adds itself to VmList.
	''' </summary>
	Public Sub New(ParentCollection As Debtor_SelectFinancialSummaryViewModelCollection, Attach As Boolean)
		MyBase.New()

		If Bootstrapper.IsDesignMode = False Then
			Me.ParentListCollection = ParentCollection
			Me.Attached = Attach
			' Attaching registers the item in the collection's VmList. With Attach False, the item
			' keeps its parent reference but is not listed.
			If Attach = True Then Me.ParentCollection.VmList.Add(Me)
		End If
		' The type description, initialisation and toolbar setup run after the parent link is in
		' place, so those base routines can already see the collection.
		Me.ItemTypeDsc = "Debtor_SelectFinancialSummarys"
		Me.InitialiseViewModel()
		Me.DefineMenuToolBar()
	End Sub

	Public Shared ReadOnly Property Debtor_SelectFinancialSummaryViewModel_DesignMode() As Debtor_SelectFinancialSummaryViewModel
		Get
			' Builds a sample item around an empty model for designers. Outside design mode the
			' item attaches itself to the freshly created collection.
			Dim vm As New Debtor_SelectFinancialSummaryViewModel(New Debtor_SelectFinancialSummaryViewModelCollection, True)
			Dim mdl As New Debtor_SelectFinancialSummaryModel()
			vm.ItemModelBase = mdl
			Return vm
		End Get
	End Property

#Region " Calculated"

	Public ReadOnly Property LastCardPaymentStatus_Formatted() As String
		Get
			Dim Formatted As String = ""
			' The formatting hook is queried under the key "Status" rather than the property name,
			' and a True result returns the hook's text at once.
			If UserGetFormattedValue("Status", Formatted) = True Then Return Formatted
			If Me.LastCardPaymentStatus Is Nothing Then
				Formatted = ""
			Else
				' Maps the single-letter code to display text; any code not listed here, including
				' "", yields an empty string.
				Select Case Me.LastCardPaymentStatus
					Case "E" : Formatted = "Card Expired"
					Case "F" : Formatted = "Failed"
					Case "P" : Formatted = "Pending"
					Case "Q" : Formatted = "Queried"
					Case "S" : Formatted = "Successful"
					Case "X" : Formatted = "Error In Process"
					Case Else : Formatted = ""
				End Select
			End If
			Return Formatted
		End Get
	End Property

#End Region

End Class
