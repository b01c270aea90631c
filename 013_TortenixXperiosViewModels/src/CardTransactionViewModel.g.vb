Option Explicit On
Option Infer On
Option Strict Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Partial Public Class CardTransactionViewModel
	Inherits ListModifyItemBaseViewModel

	Public ReadOnly Property ParentCollection() As CardTransactionViewModelCollection
		Get
			Return CType(ParentListCollection, CardTransactionViewModelCollection)
		End Get
	End Property

	Public Property ItemModel() As CardTransactionModel
		Get
			Return CType(ItemModelBase, CardTransactionModel)
		End Get
		Set(ByVal Value As CardTransactionModel)
			ItemModelBase = Value
		End Set
	End Property

	<VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
	Public Property AuthorisationCode() As String
		Get
			If IsDesignMode Then Return "(AuthorisationCode Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.AuthorisationCode
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of String)(NameOf(AuthorisationCode))
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim CurrentValue As String = ItemModel.AuthorisationCode
				If ChangePropertyValue(ItemModel.AuthorisationCode, value, NameOf(AuthorisationCode)) Then
					RaisePropertyChanged(NameOf(AuthorisationCode))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)(NameOf(AuthorisationCode), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property AuthorisationCode_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(AuthorisationCode), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(AuthorisationCode), "Authorisation Code")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property AuthorisationCode_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(AuthorisationCode))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If AuthorisationCode = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property AuthorisationCode_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(AuthorisationCode))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(AuthorisationCode) & "_ToolTip", "Enter " & "Authorisation Code")
			End If
			Return T
		End Get
	End Property


	<VSEditor("tblCardTransaction", "CardTransaction")>
	Public Property CardTransaction() As System.Guid
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.CardTransaction
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of System.Guid)(NameOf(ID))
			End If
			Return Nothing
		End Get
		Set(ByVal value As System.Guid)
			If ItemModel IsNot Nothing Then
				Dim CurrentValue As System.Guid = ItemModel.CardTransaction
				If ChangePropertyValue(ItemModel.CardTransaction, value, NameOf(CardTransaction)) Then
					RaisePropertyChanged(NameOf(CardTransaction))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of System.Guid)(NameOf(CardTransaction), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property CardTransaction_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(CardTransaction), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(CardTransaction), "Card Transaction")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property CardTransaction_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(CardTransaction))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.FindKey Then
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property CardTransaction_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(CardTransaction))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(CardTransaction) & "_ToolTip", "Enter " & "Card Transaction")
			End If
			Return T
		End Get
	End Property


	<VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
	Public Property CardTransRef() As String
		Get
			If IsDesignMode Then Return "(CardTransRef Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.CardTransRef
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of String)(NameOf(CardTransRef))
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim CurrentValue As String = ItemModel.CardTransRef
				If ChangePropertyValue(ItemModel.CardTransRef, value, NameOf(CardTransRef)) Then
					RaisePropertyChanged(NameOf(CardTransRef))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)(NameOf(CardTransRef), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property CardTransRef_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(CardTransRef), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(CardTransRef), "Card Trans Ref")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property CardTransRef_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(CardTransRef))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If CardTransRef = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property CardTransRef_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(CardTransRef))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(CardTransRef) & "_ToolTip", "Enter " & "Card Trans Ref")
			End If
			Return T
		End Get
	End Property


	<VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
	Public Property CardType() As String
		Get
			If IsDesignMode Then Return "(CardType Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.CardType
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of String)(NameOf(CardType))
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim CurrentValue As String = ItemModel.CardType
				If ChangePropertyValue(ItemModel.CardType, value, NameOf(CardType)) Then
					RaisePropertyChanged(NameOf(CardType))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)(NameOf(CardType), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property CardType_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(CardType), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(CardType), "Card Type")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property CardType_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(CardType))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If CardType = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property CardType_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(CardType))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(CardType) & "_ToolTip", "Enter " & "Card Type")
			End If
			Return T
		End Get
	End Property


	<VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
	Public Property CustomerRef() As String
		Get
			If IsDesignMode Then Return "(CustomerRef Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.CustomerRef
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of String)(NameOf(CustomerRef))
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim CurrentValue As String = ItemModel.CustomerRef
				If ChangePropertyValue(ItemModel.CustomerRef, value, NameOf(CustomerRef)) Then
					RaisePropertyChanged(NameOf(CustomerRef))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)(NameOf(CustomerRef), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property CustomerRef_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(CustomerRef), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(CustomerRef), "Customer Ref")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property CustomerRef_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(CustomerRef))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If CustomerRef = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property CustomerRef_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(CustomerRef))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(CustomerRef) & "_ToolTip", "Enter " & "Customer Ref")
			End If
			Return T
		End Get
	End Property


	<VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
	Public Property Expires() As String
		Get
			If IsDesignMode Then Return "(Expires Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.Expires
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of String)(NameOf(Expires))
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim CurrentValue As String = ItemModel.Expires
				If ChangePropertyValue(ItemModel.Expires, value, NameOf(Expires)) Then
					RaisePropertyChanged(NameOf(Expires))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)(NameOf(Expires), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Expires_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(Expires), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(Expires), "Expires")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property Expires_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Expires))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If Expires = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Expires_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(Expires))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(Expires) & "_ToolTip", "Enter " & "Expires")
			End If
			Return T
		End Get
	End Property


	<VSEditor("tblCardTransaction", "InvoiceTransID")>
	Public Property InvoiceTransID() As System.Nullable(Of System.Guid)
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.InvoiceTransID.HasValue = True Then
					Return ItemModel.InvoiceTransID
				Else
					Return Nothing
				End If
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of System.Nullable(Of System.Guid))(NameOf(InvoiceTransID))
			End If
			Return Nothing
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			If ItemModel IsNot Nothing Then
				Dim CurrentValue As System.Nullable(Of System.Guid) = ItemModel.InvoiceTransID
				If ChangePropertyValue(ItemModel.InvoiceTransID, value, NameOf(InvoiceTransID)) Then
					RaisePropertyChanged(NameOf(InvoiceTransID))
					RaisePropertyChanged(NameOf(InvoiceTransID_Visible))
					RaisePropertyChanged("InvoiceTransID_InvoiceTransIDLK")
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of System.Nullable(Of System.Guid))(NameOf(InvoiceTransID), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property InvoiceTransID_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(InvoiceTransID), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID), "Invoice Trans ID")
			End If
			Return L
		End Get
	End Property
	Public Property InvoiceTransID_IsChecked() As Boolean
		Get
			Return Me.InvoiceTransID.HasValue
		End Get
		Set(ByVal value As Boolean)
			Dim OldState As Boolean = Me.InvoiceTransID.HasValue
			If value = False Then Me.InvoiceTransID = Nothing
			RaisePropertyChanged(NameOf(InvoiceTransID_IsChecked))
			RaisePropertyChanged(NameOf(InvoiceTransID_Visible))
			PropertyModified(Of Boolean)(NameOf(InvoiceTransID_IsChecked), OldState, True)
		End Set
	End Property
	Public ReadOnly Property InvoiceTransID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If Not (Me.InvoiceTransID.HasValue) Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(InvoiceTransID))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID) & "_ToolTip", "Enter " & "Invoice Trans ID")
			End If
			Return T
		End Get
	End Property


	<VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
	Public Property Last4Digits() As String
		Get
			If IsDesignMode Then Return "(Last4Digits Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.Last4Digits
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of String)(NameOf(Last4Digits))
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim CurrentValue As String = ItemModel.Last4Digits
				If ChangePropertyValue(ItemModel.Last4Digits, value, NameOf(Last4Digits)) Then
					RaisePropertyChanged(NameOf(Last4Digits))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)(NameOf(Last4Digits), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Last4Digits_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(Last4Digits), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(Last4Digits), "Last 4 Digits")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property Last4Digits_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Last4Digits))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If Last4Digits = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Last4Digits_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(Last4Digits))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(Last4Digits) & "_ToolTip", "Enter " & "Last 4 Digits")
			End If
			Return T
		End Get
	End Property


	<VSEditor("tblCardTransaction", "ParentCardTransaction")>
	Public Property ParentCardTransaction() As System.Nullable(Of System.Guid)
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.ParentCardTransaction.HasValue = True Then
					Return ItemModel.ParentCardTransaction
				Else
					Return Nothing
				End If
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of System.Nullable(Of System.Guid))(NameOf(ParentCardTransaction))
			End If
			Return Nothing
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			If ItemModel IsNot Nothing Then
				Dim CurrentValue As System.Nullable(Of System.Guid) = ItemModel.ParentCardTransaction
				If ChangePropertyValue(ItemModel.ParentCardTransaction, value, NameOf(ParentCardTransaction)) Then
					RaisePropertyChanged(NameOf(ParentCardTransaction))
					RaisePropertyChanged(NameOf(ParentCardTransaction_Visible))
					RaisePropertyChanged("ParentCardTransaction_ParentCardTransactionLK")
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of System.Nullable(Of System.Guid))(NameOf(ParentCardTransaction), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ParentCardTransaction_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(ParentCardTransaction), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(ParentCardTransaction), "Parent Card Transaction")
			End If
			Return L
		End Get
	End Property
	Public Property ParentCardTransaction_IsChecked() As Boolean
		Get
			Return Me.ParentCardTransaction.HasValue
		End Get
		Set(ByVal value As Boolean)
			Dim OldState As Boolean = Me.ParentCardTransaction.HasValue
			If value = False Then Me.ParentCardTransaction = Nothing
			RaisePropertyChanged(NameOf(ParentCardTransaction_IsChecked))
			RaisePropertyChanged(NameOf(ParentCardTransaction_Visible))
			PropertyModified(Of Boolean)(NameOf(ParentCardTransaction_IsChecked), OldState, True)
		End Set
	End Property
	Public ReadOnly Property ParentCardTransaction_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If Not (Me.ParentCardTransaction.HasValue) Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ParentCardTransaction_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(ParentCardTransaction))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(ParentCardTransaction) & "_ToolTip", "Enter " & "Parent Card Transaction")
			End If
			Return T
		End Get
	End Property


	<VSEditor("tblCardTransaction", "PaymentScheduleLine")>
	Public Property PaymentScheduleLine() As System.Nullable(Of System.Guid)
		Get
			If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.PaymentScheduleLine.HasValue = True Then
					Return ItemModel.PaymentScheduleLine
				Else
					Return Nothing
				End If
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of System.Nullable(Of System.Guid))(NameOf(PaymentScheduleLine))
			End If
			Return Nothing
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			If ItemModel IsNot Nothing Then
				Dim CurrentValue As System.Nullable(Of System.Guid) = ItemModel.PaymentScheduleLine
				If ChangePropertyValue(ItemModel.PaymentScheduleLine, value, NameOf(PaymentScheduleLine)) Then
					RaisePropertyChanged(NameOf(PaymentScheduleLine))
					RaisePropertyChanged(NameOf(PaymentScheduleLine_Visible))
					RaisePropertyChanged("PaymentScheduleLine_PaymentScheduleLineLK")
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of System.Nullable(Of System.Guid))(NameOf(PaymentScheduleLine), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PaymentScheduleLine_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(PaymentScheduleLine), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(PaymentScheduleLine), "Payment Schedule Line")
			End If
			Return L
		End Get
	End Property
	Public Property PaymentScheduleLine_IsChecked() As Boolean
		Get
			Return Me.PaymentScheduleLine.HasValue
		End Get
		Set(ByVal value As Boolean)
			Dim OldState As Boolean = Me.PaymentScheduleLine.HasValue
			If value = False Then Me.PaymentScheduleLine = Nothing
			RaisePropertyChanged(NameOf(PaymentScheduleLine_IsChecked))
			RaisePropertyChanged(NameOf(PaymentScheduleLine_Visible))
			PropertyModified(Of Boolean)(NameOf(PaymentScheduleLine_IsChecked), OldState, True)
		End Set
	End Property
	Public ReadOnly Property PaymentScheduleLine_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If Not (Me.PaymentScheduleLine.HasValue) Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property PaymentScheduleLine_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(PaymentScheduleLine))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(PaymentScheduleLine) & "_ToolTip", "Enter " & "Payment Schedule Line")
			End If
			Return T
		End Get
	End Property

	Public ReadOnly Property RefundedValue_Formatted() As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(RefundedValue), FormattedValue) = False Then
				FormattedValue = String.Format("{0:c}", RefundedValue)
			End If
			Return FormattedValue
		End Get
	End Property
	<VSEditor("tblCardTransaction", "RefundedValue")>
	Public Property RefundedValue() As Decimal
		Get
			If IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then
				Return ItemModel.RefundedValue
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of Decimal)(NameOf(RefundedValue))
			End If
			Return Nothing
		End Get
		Set(ByVal value As Decimal)
			If ItemModel IsNot Nothing Then
				Dim CurrentValue As Decimal = ItemModel.RefundedValue
				If ChangePropertyValue(ItemModel.RefundedValue, value, NameOf(RefundedValue)) Then
					RaisePropertyChanged(NameOf(RefundedValue))
					RaisePropertyChanged(NameOf(RefundedValue_Formatted))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of Decimal)(NameOf(RefundedValue), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property RefundedValue_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(RefundedValue), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(RefundedValue), "Refunded Value")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property RefundedValue_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(RefundedValue))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If RefundedValue = 0 Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property RefundedValue_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(RefundedValue))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(RefundedValue) & "_ToolTip", "Enter " & "Refunded Value")
			End If
			Return T
		End Get
	End Property


	<VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
	Public Property SecurityKey() As String
		Get
			If IsDesignMode Then Return "(SecurityKey Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.SecurityKey
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of String)(NameOf(SecurityKey))
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim CurrentValue As String = ItemModel.SecurityKey
				If ChangePropertyValue(ItemModel.SecurityKey, value, NameOf(SecurityKey)) Then
					RaisePropertyChanged(NameOf(SecurityKey))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)(NameOf(SecurityKey), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property SecurityKey_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(SecurityKey), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(SecurityKey), "Security Key")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property SecurityKey_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(SecurityKey))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If SecurityKey = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property SecurityKey_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(SecurityKey))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(SecurityKey) & "_ToolTip", "Enter " & "Security Key")
			End If
			Return T
		End Get
	End Property

	Public ReadOnly Property Status_Formatted() As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(Status), FormattedValue) = False Then
				If Status Is Nothing Then
					FormattedValue = ""
				Else
					Select Case Status
						Case "C"
							FormattedValue = ("Creating")
						Case "F"
							FormattedValue = ("Failed")
						Case "S"
							FormattedValue = ("Success")
						Case Else
							FormattedValue = ""
					End Select
				End If
			End If
			Return FormattedValue
		End Get
	End Property
	<VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
	Public Property Status() As String
		Get
			If IsDesignMode Then Return "C"
			If ItemModel IsNot Nothing Then
				Return ItemModel.Status
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of String)(NameOf(Status))
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim CurrentValue As String = ItemModel.Status
				If ChangePropertyValue(ItemModel.Status, value, NameOf(Status)) Then
					RaisePropertyChanged(NameOf(Status))
					RaisePropertyChanged(NameOf(Status_Formatted))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)(NameOf(Status), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Status_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(Status), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property Status_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Status))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If Status = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_Creating_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Status) & "_Creating")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_Failed_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Status) & "_Failed")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_Success_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Status) & "_Success")
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(Status))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(Status) & "_ToolTip", "Enter " & "Status")
			End If
			Return T
		End Get
	End Property


	<VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
	Public Property StatusDetail() As String
		Get
			If IsDesignMode Then Return "(StatusDetail Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.StatusDetail
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of String)(NameOf(StatusDetail))
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim CurrentValue As String = ItemModel.StatusDetail
				If ChangePropertyValue(ItemModel.StatusDetail, value, NameOf(StatusDetail)) Then
					RaisePropertyChanged(NameOf(StatusDetail))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)(NameOf(StatusDetail), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property StatusDetail_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(StatusDetail), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(StatusDetail), "Status Detail")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property StatusDetail_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(StatusDetail))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If StatusDetail = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property StatusDetail_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(StatusDetail))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(StatusDetail) & "_ToolTip", "Enter " & "Status Detail")
			End If
			Return T
		End Get
	End Property

	Public ReadOnly Property TransDate_Formatted() As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(TransDate), FormattedValue) = False Then
				FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
			End If
			Return FormattedValue
		End Get
	End Property
	<VSEditor("tblCardTransaction", "TransDate")>
	Public Property TransDate() As Date
		Get
			If IsDesignMode Then Return "01-Jan-2000"
			If ItemModel IsNot Nothing Then
				Return ItemModel.TransDate
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of Date)(NameOf(TransDate))
			End If
			Return Nothing
		End Get
		Set(ByVal value As Date)
			If ItemModel IsNot Nothing Then
				Dim CurrentValue As Date = ItemModel.TransDate
				If ChangePropertyValue(ItemModel.TransDate, value, NameOf(TransDate)) Then
					RaisePropertyChanged(NameOf(TransDate))
					RaisePropertyChanged(NameOf(TransDate_Formatted))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of Date)(NameOf(TransDate), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property TransDate_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(TransDate), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(TransDate), "Trans Date")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property TransDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(TransDate))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If TransDate = CDate("00:00") Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TransDate_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(TransDate))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(TransDate) & "_ToolTip", "Enter " & "Trans Date")
			End If
			Return T
		End Get
	End Property

	Public ReadOnly Property TransValue_Formatted() As String
		Get
			Dim FormattedValue As String = ""
			If UserGetFormattedValue(NameOf(TransValue), FormattedValue) = False Then
				FormattedValue = String.Format("{0:c}", TransValue)
			End If
			Return FormattedValue
		End Get
	End Property
	<VSEditor("tblCardTransaction", "TransValue")>
	Public Property TransValue() As Decimal
		Get
			If IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then
				Return ItemModel.TransValue
			ElseIf LKCardTransactionViewModel IsNot Nothing Then
				Return LKCardTransactionViewModel.GetValue(Of Decimal)(NameOf(TransValue))
			End If
			Return Nothing
		End Get
		Set(ByVal value As Decimal)
			If ItemModel IsNot Nothing Then
				Dim CurrentValue As Decimal = ItemModel.TransValue
				If ChangePropertyValue(ItemModel.TransValue, value, NameOf(TransValue)) Then
					RaisePropertyChanged(NameOf(TransValue))
					RaisePropertyChanged(NameOf(TransValue_Formatted))
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of Decimal)(NameOf(TransValue), CurrentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property TransValue_Label() As String
		Get
			Dim L As String = ""
			If UserGetLabelDsc(NameOf(TransValue), L) = False Then
				L = XperiosLanguage.GetLanguageString(NameOf(TransValue), "Trans Value")
			End If
			Return L
		End Get
	End Property
	Public ReadOnly Property TransValue_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(TransValue))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.AutoShowHide Then
						If TransValue = 0 Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TransValue_ToolTip As String
		Get
			Dim T As String = UserDefinedToolTip(NameOf(TransValue))
			If T = "" Then
				T = XperiosLanguage.GetLanguageString(NameOf(TransValue) & "_ToolTip", "Enter " & "Trans Value")
			End If
			Return T
		End Get
	End Property

	Public ReadOnly Property LKCardTransactionViewModel() As Tortenix.Xperios.ViewModels.LKCardTransactionViewModel
		Get
			Return DirectCast(LKViewModel, Tortenix.Xperios.ViewModels.LKCardTransactionViewModel)
		End Get
	End Property
	Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.RootViewModel
		End Get
	End Property

	Public Sub New(ByVal ParentCollection As CardTransactionViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel as Boolean = False)
		Me.ParentListCollection = ParentCollection
		Me.ParentViewModel = ParentCollection?.ParentViewModel
		ItemModelBase = ItemModel
		Me.LKViewModel = LKViewModel
		MyBase.Attached = Attach
		MyBase.ComplexViewModel = ComplexViewModel
		If Attach = True Then Me.ParentCollection.VmList.Add(Me)
		ItemTypeDsc = "CardTransactions"
		InitialiseViewModel()
	End Sub

	Protected Overrides Sub InitLookupViewModel()
		Dim LKViewModel As LKCardTransactionViewModel = New LKCardTransactionViewModel()
		LKViewModel.LKCardTransactionModel = New LKCardTransactionModel()
		Me.LKViewModel = LKViewModel
	End Sub

End Class
