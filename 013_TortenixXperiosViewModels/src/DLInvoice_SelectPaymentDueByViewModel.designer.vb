Imports System.ComponentModel
Imports System.Threading

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.Shared.ViewModels

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class DLInvoice_SelectPaymentDueByViewModel
	Inherits ListItemBaseViewModel

#Region "Constructor"

	Public Sub New(ByVal ParentCollection As DLInvoice_SelectPaymentDueByViewModelCollection, ByVal Attach As Boolean)
		If (Bootstrapper.IsDesignMode = False) Then
			MyBase.ParentListCollection = ParentCollection
			Attached = Attach
			If Attach = True Then
				Me.ParentCollection.VmList.Add(Me)
			End If
		End If

		MyBase.ItemTypeDsc = "DLInvoice_SelectPaymentDueBys"
		InitialiseViewModel()
		DefineMenuToolBar()

	End Sub

	'Found collection parent
	Public ReadOnly Property ParentCollection As DLInvoice_SelectPaymentDueByViewModelCollection
		Get
			Return MyBase.ParentListCollection
		End Get
	End Property

	Public Shared ReadOnly Property DLInvoice_SelectPaymentDueByViewModel_DesignMode() As DLInvoice_SelectPaymentDueByViewModel
		Get
			Dim vm As DLInvoice_SelectPaymentDueByViewModel = New DLInvoice_SelectPaymentDueByViewModel(New DLInvoice_SelectPaymentDueByViewModelCollection(), True)
			Dim DLInvoice_SelectPaymentDueByModel As DLInvoice_SelectPaymentDueByModel = New DLInvoice_SelectPaymentDueByModel()
			vm.ItemModelBase = DLInvoice_SelectPaymentDueByModel

			Return vm
		End Get
	End Property

#End Region

#Region "Model Properties"

	Public Property ItemModel() As DLInvoice_SelectPaymentDueByModel
		Get
			Return MyBase.ItemModelBase
		End Get
		Set(value As DLInvoice_SelectPaymentDueByModel)
			MyBase.ItemModelBase = value
		End Set
	End Property

	Public ReadOnly Property PaymentDueBy_Formatted() As String
		Get
			Dim strReturn As String = ""
			If UserGetFormattedValue("PaymentDueBy", strReturn) = False Then
				strReturn = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDueBy)
			End If
			Return strReturn
		End Get
	End Property

	<VSEditor("", "PaymentDueBy")>
	Public Property PaymentDueBy() As Date
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.PaymentDueBy
		End Get
		Set(value As Date)
			If ItemModel Is Nothing Then Exit Property
			Dim oldValue As Date = (ItemModel).PaymentDueBy

			If ChangePropertyValue((ItemModel).PaymentDueBy, value, "PaymentDueBy") Then
				RaisePropertyChanged("PaymentDueBy")
				RaisePropertyChanged("PaymentDueBy_Formatted")
			End If

			ItemModel.MarkAsModified
			If Attached Then
				ParentCollection.Modified = True
			End If
			modified = True
			PropertyModified(Of Date)("PaymentDueBy", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property PaymentDueBy_Label() As String
		Get
			Dim strReturn As String = String.Empty
			If UserGetLabelDsc("PaymentDueBy", strReturn) = False Then
				Return XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
			End If
			Return strReturn
		End Get
	End Property

	'VISIBILITY --------------------------------------------------------------------------------------------
	Public ReadOnly Property PaymentDueBy_Visible() As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("PaymentDueBy")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					'Check User defined next as soft options can be over ridden 
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault

					If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
						If PaymentDueBy = Date.MinValue Then
							Return False
						Else
							Return True
						End If
					End If

					Return True

				Case Else
					Return False

			End Select

		End Get
	End Property

	Public ReadOnly Property PaymentDueBy_ToolTip() As String
		Get
			Dim strReturn As String = Me.UserDefinedToolTip("PaymentDueBy")
			If strReturn = "" Then strReturn = "Enter PaymentDueBy"
			Return strReturn
		End Get
	End Property

	<VSEditor("", "TermNo")>
	Public Property TermNo() As Integer
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.TermNo
		End Get
		Set(value As Integer)
			If ItemModel Is Nothing Then Exit Property
			Dim oldValue As Integer = (ItemModel).TermNo

			If ChangePropertyValue((ItemModel).TermNo, value, "TermNo") Then
				RaisePropertyChanged("TermNo")
			End If

			ItemModel.MarkAsModified
			If Attached Then
				ParentCollection.Modified = True
			End If
			modified = True
			PropertyModified(Of Integer)("TermNo", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property TermNo_Label() As String
		Get
			Dim strReturn As String = String.Empty
			If UserGetLabelDsc("TermNo", strReturn) = False Then
				Return XperiosLanguage.GetLanguageString("TermNo", "Term No")
			End If
			Return strReturn
		End Get
	End Property

	'VISIBILITY --------------------------------------------------------------------------------------------
	Public ReadOnly Property TermNo_Visible() As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("TermNo")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					'Check User defined next as soft options can be over ridden 
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault

					If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
						If TermNo = CInt(0) Then
							Return False
						Else
							Return True
						End If
					End If

					Return True

				Case Else
					Return False

			End Select

		End Get
	End Property

	Public ReadOnly Property TermNo_ToolTip() As String
		Get
			Dim strReturn As String = Me.UserDefinedToolTip("TermNo")
			If strReturn = "" Then strReturn = "Enter TermNo"
			Return strReturn
		End Get
	End Property

	<VSEditor("", "TransID")>
	Public Property TransID() As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel Is Nothing Then Return Nothing
			If ItemModel.TransID.HasValue Then
				Return ItemModel.TransID
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing Then Exit Property
			Dim oldValue As Guid? = (ItemModel).TransID

			If ChangePropertyValue((ItemModel).TransID, value, "TransID") Then
				RaisePropertyChanged("TransID")
				RaisePropertyChanged("TransID_Visible")
			End If

			ItemModel.MarkAsModified
			If Attached Then
				ParentCollection.Modified = True
			End If
			modified = True
			PropertyModified(Of Guid?)("TransID", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property TransID_Label() As String
		Get
			Dim strReturn As String = String.Empty
			If UserGetLabelDsc("TransID", strReturn) = False Then
				Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
			End If
			Return strReturn
		End Get
	End Property


	Public Property TransID_IsChecked() As Boolean
		Get
			Return TransID.HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = TransID.HasValue
			If value = False Then
				TransID = Nothing
			End If
			RaisePropertyChanged("TransID_IsChecked")
			RaisePropertyChanged("TransID_Visible")
			PropertyModified(Of Boolean)("TransID_IsChecked", oldValue, True)
		End Set
	End Property

	'VISIBILITY --------------------------------------------------------------------------------------------
	Public ReadOnly Property TransID_Visible() As Boolean
		Get

			Select Case Me.UserCodeCheckVisibility("TransID")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
					'Check User defined next as soft options can be over ridden 
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault

					If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
						If TransID Is Nothing Then
							Return False
						Else
							Return True
						End If
					End If

					Return True

				Case Else
					Return False

			End Select

		End Get
	End Property

	Public ReadOnly Property TransID_ToolTip() As String
		Get
			Dim strReturn As String = Me.UserDefinedToolTip("TransID")
			If strReturn = "" Then strReturn = "Enter TransID"
			Return strReturn
		End Get
	End Property


	Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
		Get
			If (ParentCollection Is Nothing) Then Return Nothing
			Return ParentCollection.ParentUpdateableViewModel
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
		Get
			If (ParentCollection Is Nothing) Then Return Nothing
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property

#End Region

End Class  ' DLInvoice_SelectPaymentDueByViewModel
