' Presents one row of the payment-schedule notification selection list to data binding. It wraps a
' PaymentSchedule_SelectNotificationsModel held in the base class and exposes each model column as
' a bindable value. Each column also has a Label, a ToolTip, a Visible flag and, for some columns,
' Formatted text. Reads go straight to the model, or return fixed placeholders in design mode.
' Each setter writes through ChangePropertyValue, raises notifications, flags the model, the row
' and an attached parent collection as modified, and logs the old value with PropertyModified.
' Label, tooltip, formatted and visibility lookups first ask user hooks in the base class, then
' fall back to language-string lookups or built-in rules.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Statics
Imports Tortenix.Xperios.Repository

''' <summary>
''' A list-row view model. Members used here but not declared here, such as ParentListCollection,
''' ItemModelBase, Attached, Modified, ViewMode and the User* hooks, are inherited. This class only
''' adds typed access and the per-column logic on top of them.
''' </summary>
Public Class PaymentSchedule_SelectNotificationsViewModel

	Inherits ListItemBaseViewModel

#Region "Properties"

#Region "Parent Collection"
	''' <summary>
	''' Converts the base class's parent list reference to this row's collection type. It is Nothing
	''' when the row was built in design mode, because the constructor then skips wiring the parent.
	''' </summary>
	Public ReadOnly Property ParentCollection As PaymentSchedule_SelectNotificationsViewModelCollection
		Get
			Return ParentListCollection
		End Get
	End Property

#End Region


#Region "Model Properties"
	''' <summary>
	''' Typed view of the model stored in the base class. Every column property reads and writes
	''' through it, so assigning a new model repoints the whole row at once. This setter itself
	''' raises no change notifications.
	''' </summary>
	Public Property ItemModel As PaymentSchedule_SelectNotificationsModel
		Get
			Return ItemModelBase
		End Get
		Set(value As PaymentSchedule_SelectNotificationsModel)
			ItemModelBase = value
		End Set
	End Property

#End Region

#Region "Column Properties"

	''' <summary>
	''' A user hook may supply the display text. Otherwise the amount is formatted as currency in
	''' the current thread culture, so 12.5 under en-US shows as $12.50. The Amount setter re-raises
	''' this property so bound text refreshes with the value.
	''' </summary>
	Public ReadOnly Property Amount_Formatted As String
		Get
			Dim formatted As String = ""
			If Not UserGetFormattedValue("Amount", formatted) Then
				formatted = String.Format("{0:c}", Amount)
			End If
			Return formatted
		End Get
	End Property

	''' <summary>
	''' In design mode the value is 1, so designers see a populated cell. With no model loaded the
	''' value reads 0, which the View-mode visibility rule below treats as empty.
	''' </summary>
	<VSEditor("", "Amount")>
	Public Property Amount As Decimal
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1D
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Amount
			Else
				Return 0D
			End If
		End Get
		Set(value As Decimal)
			' Every setter in this class follows the same order. It ignores the write when no
			' model is loaded, captures the old value, writes through ChangePropertyValue,
			' notifies, flags modification, and finally logs the change.
			If ItemModel IsNot Nothing Then
				' The old value is captured before the write so PropertyModified receives the
				' prior value. For example, when the user changes 10 to 15, the log receives 10.
				Dim oldValue As Decimal = ItemModel.Amount
				' The Boolean result of ChangePropertyValue gates the notifications, so Amount and
				' Amount_Formatted are raised only when it returns True.
				If Me.ChangePropertyValue(Of Decimal)(ItemModel.Amount, value, "Amount") Then
					RaisePropertyChanged("Amount")
					RaisePropertyChanged("Amount_Formatted")
				End If
				' The model, this row and an attached collection are flagged modified whether or
				' not ChangePropertyValue reported a change. Writing the same value again
				' therefore still marks the row as modified.
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				' A detached row leaves the parent collection's Modified flag alone. The
				' collection is therefore flagged only by rows that the constructor added to its
				' VmList.
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				' Logs the field name and the captured old value. Every setter in this class
				' passes True as the last argument.
				Me.PropertyModified(Of Decimal)("Amount", oldValue, True)
			End If
		End Set
	End Property

	''' <summary>
	''' UserGetLabelDsc fills the label through its second argument and returns True when a hook
	''' supplies one. Otherwise the language lookup is queried with the column name as key and plain
	''' English text as the default.
	''' </summary>
	Public ReadOnly Property Amount_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("Amount", label) Then
				label = XperiosLanguage.GetLanguageString("Amount", "Amount")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Hide and Show from the user hook decide outright. Notspecified falls back to the built-in
	''' rule, and any other value hides the column. In View mode a zero amount is hidden, while
	''' other view modes always show the column so it can be entered.
	''' </summary>
	Public ReadOnly Property Amount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Amount")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Only exactly 0 counts as empty, so a negative amount such as -5 stays
						' visible in View mode.
						If Amount = 0D Then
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
	''' Text from UserDefinedToolTip wins unless it is empty. In Visual Basic a Nothing string also
	''' compares equal to an empty string, so a hook that returns Nothing also falls back to the
	''' language lookup.
	''' </summary>
	Public ReadOnly Property Amount_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("Amount")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("Amount_ToolTip", "Enter Amount")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Stored as a Byte, so the value ranges from 0 to 255. Assigning 300 from an Integer raises an
	''' overflow during conversion, before this setter runs.
	''' </summary>
	<VSEditor("", "Attempts")>
	Public Property Attempts As Byte
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Attempts
			Else
				Return 0
			End If
		End Get
		Set(value As Byte)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Byte = ItemModel.Attempts
				' Byte is passed as the type argument, matching the model field, so no widening
				' happens on the way to the model.
				If Me.ChangePropertyValue(Of Byte)(ItemModel.Attempts, value, "Attempts") Then
					RaisePropertyChanged("Attempts")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of Byte)("Attempts", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Attempts_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("Attempts", label) Then
				label = XperiosLanguage.GetLanguageString("Attempts", "Attempts")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Unlike Amount, a zero count is not treated as empty. Unless a hook hides the column,
	''' Attempts is shown in every view mode.
	''' </summary>
	Public ReadOnly Property Attempts_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Attempts")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Attempts_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("Attempts")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("Attempts_ToolTip", "Enter Attempts")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' The attribute declares a 100-character limit. The setter itself does not check length, so
	''' any limit is enforced outside this class.
	''' </summary>
	<VSEditor("", "CardTransRef", MaxLength:=100)>
	Public Property CardTransRef As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(CardTransRef Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.CardTransRef
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' String setters drop a Nothing value entirely: there is no write, no notification and
			' no modified flag. A bound string can therefore be cleared to an empty string here,
			' but never to Nothing.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.CardTransRef
				If Me.ChangePropertyValue(Of String)(ItemModel.CardTransRef, value, "CardTransRef") Then
					RaisePropertyChanged("CardTransRef")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("CardTransRef", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property CardTransRef_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("CardTransRef", label) Then
				label = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' In View mode the reference is hidden when empty. Because Visual Basic treats a Nothing
	''' string as equal to an empty one, a row with no model hides it too.
	''' </summary>
	Public ReadOnly Property CardTransRef_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CardTransRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If CardTransRef = "" Then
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

	Public ReadOnly Property CardTransRef_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("CardTransRef")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("CardTransRef_ToolTip", "Enter Card Trans Ref")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Same pass-through pattern as CardTransRef, with a 50-character editor limit. In design mode
	''' it shows a bracketed placeholder text.
	''' </summary>
	<VSEditor("", "CustomerRef", MaxLength:=50)>
	Public Property CustomerRef As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(CustomerRef Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.CustomerRef
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.CustomerRef
				If Me.ChangePropertyValue(Of String)(ItemModel.CustomerRef, value, "CustomerRef") Then
					RaisePropertyChanged("CustomerRef")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("CustomerRef", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property CustomerRef_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("CustomerRef", label) Then
				label = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Uses the same View-mode emptiness rule. A reference of a single space is not equal to an
	''' empty string, so it still counts as present and stays visible.
	''' </summary>
	Public ReadOnly Property CustomerRef_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CustomerRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If CustomerRef = "" Then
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

	Public ReadOnly Property CustomerRef_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("CustomerRef")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("CustomerRef_ToolTip", "Enter Customer Ref")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Guid key of the debtor. With no model the getter returns Nothing, which Visual Basic
	''' converts to the Guid structure's default value, because a Guid cannot hold Nothing.
	''' </summary>
	<VSEditor("", "Debtor")>
	Public Property Debtor As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Debtor
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Guid = ItemModel.Debtor
				If Me.ChangePropertyValue(Of Guid)(ItemModel.Debtor, value, "Debtor") Then
					RaisePropertyChanged("Debtor")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of Guid)("Debtor", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Debtor_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("Debtor", label) Then
				label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Key columns like this one have no emptiness rule. Without a hook decision they are shown in
	''' every view mode, including View.
	''' </summary>
	Public ReadOnly Property Debtor_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Debtor_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("Debtor")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' The four debtor contact columns pass a non-empty first attribute argument, while the other
	''' columns pass an empty one. The row itself just passes the text through to the model, with a
	''' 100-character editor limit.
	''' </summary>
	<VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
	Public Property DebtorEmail As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Email Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.DebtorEmail
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.DebtorEmail
				If Me.ChangePropertyValue(Of String)(ItemModel.DebtorEmail, value, "DebtorEmail") Then
					RaisePropertyChanged("DebtorEmail")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("DebtorEmail", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property DebtorEmail_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("DebtorEmail", label) Then
				label = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property DebtorEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' As with the other text columns, a debtor with no stored email hides this
						' column in View mode only.
						If DebtorEmail = "" Then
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

	Public ReadOnly Property DebtorEmail_ToolTip As String
		Get
			' The user hook is asked under the key Email rather than the property name, while the
			' fallback lookup uses DebtorEmail_ToolTip. Hook configuration must use the shorter
			' key to take effect.
			Dim toolTip As String = UserDefinedToolTip("Email")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("DebtorEmail_ToolTip", "Enter Debtor Email")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Editor limit of 30 characters, the same as DebtorLastName. In design mode the placeholder
	''' names the contact field rather than the property.
	''' </summary>
	<VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
	Public Property DebtorFirstName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(FirstName Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.DebtorFirstName
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.DebtorFirstName
				If Me.ChangePropertyValue(Of String)(ItemModel.DebtorFirstName, value, "DebtorFirstName") Then
					RaisePropertyChanged("DebtorFirstName")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("DebtorFirstName", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property DebtorFirstName_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("DebtorFirstName", label) Then
				label = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property DebtorFirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorFirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode an empty first name hides the column, independently of the
						' last name and title.
						If DebtorFirstName = "" Then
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

	Public ReadOnly Property DebtorFirstName_ToolTip As String
		Get
			' The hook key drops the Debtor prefix here as well, so a tooltip configured under
			' DebtorFirstName is not found.
			Dim toolTip As String = UserDefinedToolTip("FirstName")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("DebtorFirstName_ToolTip", "Enter Debtor First Name")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Same contact pass-through as the first name, with a 30-character editor limit.
	''' </summary>
	<VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
	Public Property DebtorLastName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LastName Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.DebtorLastName
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.DebtorLastName
				If Me.ChangePropertyValue(Of String)(ItemModel.DebtorLastName, value, "DebtorLastName") Then
					RaisePropertyChanged("DebtorLastName")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("DebtorLastName", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property DebtorLastName_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("DebtorLastName", label) Then
				label = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property DebtorLastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorLastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If DebtorLastName = "" Then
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

	Public ReadOnly Property DebtorLastName_ToolTip As String
		Get
			' As with the other contact fields, the hook is asked under the shorter key LastName.
			Dim toolTip As String = UserDefinedToolTip("LastName")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("DebtorLastName_ToolTip", "Enter Debtor Last Name")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' The shortest contact field, with a 10-character editor limit. The setter does not enforce
	''' it.
	''' </summary>
	<VSEditor("tblContact", "DebtorTitle", MaxLength:=10)>
	Public Property DebtorTitle As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Title Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.DebtorTitle
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.DebtorTitle
				If Me.ChangePropertyValue(Of String)(ItemModel.DebtorTitle, value, "DebtorTitle") Then
					RaisePropertyChanged("DebtorTitle")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("DebtorTitle", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property DebtorTitle_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("DebtorTitle", label) Then
				label = XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property DebtorTitle_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorTitle")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If DebtorTitle = "" Then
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

	Public ReadOnly Property DebtorTitle_ToolTip As String
		Get
			' The hook key for this tooltip is Title, following the other contact fields.
			Dim toolTip As String = UserDefinedToolTip("Title")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("DebtorTitle_ToolTip", "Enter Debtor Title")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' A 30-character text field. Its setter is one of the few that also refresh a companion
	''' property on change.
	''' </summary>
	<VSEditor("", "EnquiryTelNo", MaxLength:=30)>
	Public Property EnquiryTelNo As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(EnquiryTelNo Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.EnquiryTelNo
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.EnquiryTelNo
				If Me.ChangePropertyValue(Of String)(ItemModel.EnquiryTelNo, value, "EnquiryTelNo") Then
					RaisePropertyChanged("EnquiryTelNo")
					' EnquiryTelNo_Visible depends on whether the number is empty in View mode, so
					' it is re-raised together with the value. Clearing the number to an empty
					' string then hides the column at once.
					RaisePropertyChanged("EnquiryTelNo_Visible")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("EnquiryTelNo", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property EnquiryTelNo_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("EnquiryTelNo", label) Then
				label = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property EnquiryTelNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EnquiryTelNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' An empty or missing telephone number hides the column, but only in View
						' mode.
						If EnquiryTelNo = "" Then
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

	Public ReadOnly Property EnquiryTelNo_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("EnquiryTelNo")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("EnquiryTelNo_ToolTip", "Enter Enquiry Tel No")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' A five-character text field. The row stores whatever text it is given and does not parse or
	''' validate it as a date.
	''' </summary>
	<VSEditor("", "Expires", MaxLength:=5)>
	Public Property Expires As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Expires Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Expires
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.Expires
				If Me.ChangePropertyValue(Of String)(ItemModel.Expires, value, "Expires") Then
					RaisePropertyChanged("Expires")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("Expires", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Expires_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("Expires", label) Then
				label = XperiosLanguage.GetLanguageString("Expires", "Expires")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Expires_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Expires")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Empty text hides the column in View mode. Any non-empty text, valid or
						' not, keeps it visible.
						If Expires = "" Then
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

	Public ReadOnly Property Expires_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("Expires")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("Expires_ToolTip", "Enter Expires")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' A nullable link. Unlike the other Guid columns it can be truly absent, and that absence
	''' drives both InvoiceTransID_IsChecked and the View-mode visibility.
	''' </summary>
	<VSEditor("", "InvoiceTransID")>
	Public Property InvoiceTransID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				' Both branches give back what the model holds. A stored link returns its value,
				' and an absent one returns Nothing.
				If ItemModel.InvoiceTransID.HasValue Then
					Return ItemModel.InvoiceTransID
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' Unlike the string setters, this one accepts Nothing, and that is how the link is
			' cleared. InvoiceTransID_IsChecked relies on it.
			If ItemModel IsNot Nothing Then
				Dim oldValue As Guid? = ItemModel.InvoiceTransID
				If Me.ChangePropertyValue(Of Guid?)(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
					RaisePropertyChanged("InvoiceTransID")
					' Visibility depends on HasValue, so it is refreshed whenever the link
					' changes, for example when the link goes from set to Nothing.
					RaisePropertyChanged("InvoiceTransID_Visible")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of Guid?)("InvoiceTransID", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property InvoiceTransID_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("InvoiceTransID", label) Then
				label = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' The Boolean form of the nullable link, for check-box binding. It is ticked exactly when a
	''' link is stored.
	''' </summary>
	Public Property InvoiceTransID_IsChecked As Boolean
		Get
			Return InvoiceTransID.HasValue
		End Get
		Set(value As Boolean)
			' Read before any change so PropertyModified logs the prior checked state. For
			' example, unticking a linked row logs True.
			Dim oldValue As Boolean = InvoiceTransID.HasValue
			If Not value Then
				' Goes through the InvoiceTransID setter rather than the model directly. That way
				' the model and row are flagged and the InvoiceTransID notifications fire.
				InvoiceTransID = Nothing
			Else
				' Ticking keeps the stored link; only an empty box stays empty.
				If Not InvoiceTransID.HasValue Then InvoiceTransID = Nothing
			End If
			' These notifications and the PropertyModified entry happen on every set, even
			' when the checked state stays the same. The InvoiceTransID setter, when it runs
			' above, has already flagged the model, the row and an attached list.
			RaisePropertyChanged("InvoiceTransID_IsChecked")
			RaisePropertyChanged("InvoiceTransID_Visible")
			Me.PropertyModified(Of Boolean)("InvoiceTransID_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property InvoiceTransID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("InvoiceTransID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode visibility follows whether a link exists, rather than
						' comparing against a value.
						If Not InvoiceTransID.HasValue Then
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

	Public ReadOnly Property InvoiceTransID_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("InvoiceTransID")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Four-character editor limit. The text is not checked to contain digits here.
	''' </summary>
	<VSEditor("", "Last4Digits", MaxLength:=4)>
	Public Property Last4Digits As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Last4Digits Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Last4Digits
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.Last4Digits
				If Me.ChangePropertyValue(Of String)(ItemModel.Last4Digits, value, "Last4Digits") Then
					RaisePropertyChanged("Last4Digits")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("Last4Digits", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Last4Digits_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("Last4Digits", label) Then
				label = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Last4Digits_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Last4Digits")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' An empty value hides the column in View mode, as with the other text
						' columns.
						If Last4Digits = "" Then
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

	Public ReadOnly Property Last4Digits_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("Last4Digits")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("Last4Digits_ToolTip", "Enter Last 4 Digits")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Longest free-text column shown here, with a 131-character editor limit. It is passed to the
	''' model unchanged.
	''' </summary>
	<VSEditor("", "Narrative", MaxLength:=131)>
	Public Property Narrative As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Narrative Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Narrative
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.Narrative
				If Me.ChangePropertyValue(Of String)(ItemModel.Narrative, value, "Narrative") Then
					RaisePropertyChanged("Narrative")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("Narrative", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Narrative_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("Narrative", label) Then
				label = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Narrative_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Narrative")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' An empty narrative hides the column in View mode. Other view modes
						' always show it for entry.
						If Narrative = "" Then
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

	Public ReadOnly Property Narrative_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("Narrative")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Guid key of the schedule. The setter handles it exactly like any other column, with the same
	''' modified flags and logging.
	''' </summary>
	<VSEditor("", "PaymentSchedule")>
	Public Property PaymentSchedule As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.PaymentSchedule
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Guid = ItemModel.PaymentSchedule
				If Me.ChangePropertyValue(Of Guid)(ItemModel.PaymentSchedule, value, "PaymentSchedule") Then
					RaisePropertyChanged("PaymentSchedule")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of Guid)("PaymentSchedule", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PaymentSchedule_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("PaymentSchedule", label) Then
				label = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property PaymentSchedule_Visible As Boolean
		Get
			' No emptiness rule applies. The column is shown unless a hook hides it.
			Select Case UserCodeCheckVisibility("PaymentSchedule")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property PaymentSchedule_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("PaymentSchedule")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("PaymentSchedule_ToolTip", "Enter Payment Schedule")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Guid key of the schedule line. It is a plain pass-through with the same setter pattern.
	''' </summary>
	<VSEditor("", "PaymentScheduleLine")>
	Public Property PaymentScheduleLine As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.PaymentScheduleLine
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Guid = ItemModel.PaymentScheduleLine
				If Me.ChangePropertyValue(Of Guid)(ItemModel.PaymentScheduleLine, value, "PaymentScheduleLine") Then
					RaisePropertyChanged("PaymentScheduleLine")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of Guid)("PaymentScheduleLine", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("PaymentScheduleLine", label) Then
				label = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property PaymentScheduleLine_Visible As Boolean
		Get
			' Like the other key columns, it is always shown unless a hook hides it.
			Select Case UserCodeCheckVisibility("PaymentScheduleLine")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property PaymentScheduleLine_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("PaymentScheduleLine")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("PaymentScheduleLine_ToolTip", "Enter Payment Schedule Line")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Text column with a 128-character editor limit. It is one of the setters that also refresh
	''' their visibility.
	''' </summary>
	<VSEditor("", "ReplyEmail", MaxLength:=128)>
	Public Property ReplyEmail As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ReplyEmail Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.ReplyEmail
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.ReplyEmail
				If Me.ChangePropertyValue(Of String)(ItemModel.ReplyEmail, value, "ReplyEmail") Then
					RaisePropertyChanged("ReplyEmail")
					' ReplyEmail_Visible depends on emptiness in View mode, so it is re-raised
					' alongside the value.
					RaisePropertyChanged("ReplyEmail_Visible")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("ReplyEmail", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ReplyEmail_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("ReplyEmail", label) Then
				label = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ReplyEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ReplyEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If ReplyEmail = "" Then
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

	Public ReadOnly Property ReplyEmail_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("ReplyEmail")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("ReplyEmail_ToolTip", "Enter Reply Email")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' The fallback text uses a two-digit day, abbreviated month name and two-digit year. It
	''' formats with the current UI culture, so month names follow the interface language, whereas
	''' Amount_Formatted uses the thread's formatting culture.
	''' </summary>
	Public ReadOnly Property ScheduleDate_Formatted As String
		Get
			Dim formatted As String = ""
			If Not UserGetFormattedValue("ScheduleDate", formatted) Then
				formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduleDate)
			End If
			Return formatted
		End Get
	End Property

	''' <summary>
	''' In design mode a fixed date is parsed from text. With no model the value is Date.MinValue,
	''' which the visibility rule treats as empty.
	''' </summary>
	<VSEditor("", "ScheduleDate")>
	Public Property ScheduleDate As Date
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.ScheduleDate
			Else
				Return Date.MinValue
			End If
		End Get
		Set(value As Date)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Date = ItemModel.ScheduleDate
				If Me.ChangePropertyValue(Of Date)(ItemModel.ScheduleDate, value, "ScheduleDate") Then
					RaisePropertyChanged("ScheduleDate")
					' The formatted text is derived from this value, so it is re-raised together
					' with it.
					RaisePropertyChanged("ScheduleDate_Formatted")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of Date)("ScheduleDate", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ScheduleDate_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("ScheduleDate", label) Then
				label = XperiosLanguage.GetLanguageString("ScheduleDate", "Schedule Date")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ScheduleDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ScheduleDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Date.MinValue is what the getter returns without a model, so in View
						' mode a row with no model hides the date.
						If ScheduleDate = Date.MinValue Then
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

	Public ReadOnly Property ScheduleDate_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("ScheduleDate")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("ScheduleDate_ToolTip", "Enter Schedule Date")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Guid key of the service type. It is a plain pass-through with no emptiness rule for
	''' visibility.
	''' </summary>
	<VSEditor("", "ServiceType")>
	Public Property ServiceType As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.ServiceType
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Guid = ItemModel.ServiceType
				If Me.ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then
					RaisePropertyChanged("ServiceType")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of Guid)("ServiceType", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ServiceType_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("ServiceType", label) Then
				label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ServiceType_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("ServiceType")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Plain integer column. In design mode it reads 1, and with no model it reads 0.
	''' </summary>
	<VSEditor("", "SourceType")>
	Public Property SourceType As Integer
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.SourceType
			Else
				Return 0
			End If
		End Get
		Set(value As Integer)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Integer = ItemModel.SourceType
				If Me.ChangePropertyValue(Of Integer)(ItemModel.SourceType, value, "SourceType") Then
					RaisePropertyChanged("SourceType")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of Integer)("SourceType", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property SourceType_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("SourceType", label) Then
				label = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property SourceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SourceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Zero counts as empty in View mode, so a source type of 0 is hidden while
						' 1 or any other number is shown.
						If SourceType = 0 Then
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

	Public ReadOnly Property SourceType_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("SourceType")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("SourceType_ToolTip", "Enter Source Type")
			End If
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' A one-character code column. A value such as A fits the editor limit, but the setter itself
	''' accepts longer text.
	''' </summary>
	<VSEditor("", "Status", MaxLength:=1)>
	Public Property Status As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Status Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Status
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.Status
				If Me.ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
					RaisePropertyChanged("Status")
				End If
				DirectCast(ItemModel, BaseModel).MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Modified = True
				Me.PropertyModified(Of String)("Status", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Status_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("Status", label) Then
				label = XperiosLanguage.GetLanguageString("Status", "Status")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Status_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Status")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' An empty status hides the column in View mode, as with the other text
						' columns.
						If Status = "" Then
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

	Public ReadOnly Property Status_ToolTip As String
		Get
			Dim toolTip As String = UserDefinedToolTip("Status")
			If toolTip = "" Then
				toolTip = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
			End If
			Return toolTip
		End Get
	End Property

#End Region

#Region "Root"
	''' <summary>
	''' Walks up through the parent collection to its root. A design-mode row, or any row without a
	''' parent, returns Nothing, so callers must allow for a missing root.
	''' </summary>
	Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return ParentCollection.RootViewModel
			End If
		End Get
	End Property

#End Region

#End Region

''' <summary>
''' Builds a row for the given collection. When Attach is True, the row also joins that collection's
''' list.
''' </summary>
Public Sub New(ParentCollection As PaymentSchedule_SelectNotificationsViewModelCollection, Attach As Boolean)
 	' In design mode parent wiring is skipped, so a designer can create a row without a
 	' collection. ParentCollection and RootViewModel then stay Nothing.
 	If Not Bootstrapper.IsDesignMode Then
	' The parent reference is kept even for a detached row, so RootViewModel still resolves
	' through the collection.
	ParentListCollection = ParentCollection
	Attached = Attach
	' Attaching adds the row to the collection's VmList during construction. A detached row is not
	' in the list and never flags the collection as modified.
	If Attach Then Me.ParentCollection.VmList.Add(Me)
End If
' The type description is set on every path, including design mode.
ItemTypeDsc = "PaymentSchedule_SelectNotificationss"
' Runs last, after the parent, the attach flag and the type description have been assigned.
InitialiseViewModel()
End Sub

End Class
