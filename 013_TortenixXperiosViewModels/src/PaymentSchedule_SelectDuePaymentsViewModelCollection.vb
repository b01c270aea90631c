' Loads the scheduled payments due on a given date from the server and shows them as a grid of
' item view models, with localized column headers and the properties the Excel grid export needs.
' GetItemsAsync asks the payment schedule proxy for the due payments, then hands the reply to
' LoadListAsync. LoadListAsync rebuilds VmList only when the reply succeeded, and always refreshes
' the collection's current record afterwards.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Public Class PaymentSchedule_SelectDuePaymentsViewModelCollection
	Inherits ListBaseViewModelCollection(Of PaymentSchedule_SelectDuePaymentsViewModel)
	Implements IExcelViewModel

#Region "Constructors"
	Public Sub New()
		MyBase.New()
		' Used when the collection stands alone, with no root or parent view model.
		Me.IsDependancyViewModel = False
		Me.InitialiseViewModel()
	End Sub


	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
		MyBase.New()
		' The root and parent are set before InitialiseViewModel runs, so initialisation already
		' has them.
		Me.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.ComplexViewModel = False
		Me.InitialiseViewModel()
	End Sub

	Public Function Add(ByVal PaymentSchedule_SelectDuePaymentsModel As PaymentSchedule_SelectDuePaymentsModel) As PaymentSchedule_SelectDuePaymentsViewModel
		' The new item view model gets this collection and True in its constructor; this method
		' itself never touches VmList.
		Return New PaymentSchedule_SelectDuePaymentsViewModel(Me, True) With {.ItemModel = PaymentSchedule_SelectDuePaymentsModel}
	End Function
#End Region

#Region "Define Data Grid Extract Properties"
	Private m_DataGridUID As String
	''' <summary>
	''' Set this to the id of the datagrid in the View to allow us to call the DataGrid Export Function
	''' </summary>
	Public Property DataGridUID() As String Implements IExcelViewModel.DataGridUID
		Get
			Return Me.m_DataGridUID
		End Get
		Set(value As String)
			' The change notification is raised only when ChangePropertyValue returns True, so
			' setting the same value again raises nothing.
			If Me.ChangePropertyValue(Of String)(Me.m_DataGridUID, value) Then
				Me.RaisePropertyChanged("DataGridUID")
			End If
		End Set
	End Property

	Private m_CurrentExportRecord As Integer
	''' <summary>
	''' Used to track how many records have been exported by the grid to excel
	''' </summary>
	Public Property CurrentExportRecord() As Integer Implements IExcelViewModel.CurrentExportRecord
		Get
			Return Me.m_CurrentExportRecord
		End Get
		Set(value As Integer)
			' Same pattern: assigning an unchanged count raises no CurrentExportRecord
			' notification.
			If Me.ChangePropertyValue(Of Integer)(Me.m_CurrentExportRecord, value) Then
				Me.RaisePropertyChanged("CurrentExportRecord")
			End If
		End Set
	End Property

	''' <summary>
	''' In use within InfoPoint so this property must be defined
	''' </summary>
	Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction

#End Region

#Region "Grid Column Header Accessors"
	Public ReadOnly Property FirstName_ColLabel As String
		Get
			' Each header label passes a resource key and, as the second argument, the text to use
			' for it.
			Return (XperiosLanguage.GetLanguageString("FirstName", "First Name"))
		End Get
	End Property

	Public ReadOnly Property LastName_ColLabel As String
		Get
			Return (XperiosLanguage.GetLanguageString("LastName", "Last Name"))
		End Get
	End Property

	Public ReadOnly Property Email_ColLabel As String
		Get
			Return (XperiosLanguage.GetLanguageString("Email", "Email"))
		End Get
	End Property


	Public ReadOnly Property CardTransRef_ColLabel As String
		Get
			Return (XperiosLanguage.GetLanguageString("CardTransRef", "CardTransRef"))
		End Get
	End Property

	Public ReadOnly Property CustomerRef_ColLabel As String
		Get
			Return (XperiosLanguage.GetLanguageString("CustomerRef", "CustomerRef"))
		End Get
	End Property

	Public ReadOnly Property ScheduleDate_ColLabel As String
		Get
			Return (XperiosLanguage.GetLanguageString("ScheduleDate", "ScheduleDate"))
		End Get
	End Property

	Public ReadOnly Property Attempts_ColLabel As String
		Get
			Return (XperiosLanguage.GetLanguageString("Attempts", "Attempts"))
		End Get
	End Property

	Public ReadOnly Property Last4Digits_ColLabel As String
		Get
			Return (XperiosLanguage.GetLanguageString("Last4Digits", "Last4Digits"))
		End Get
	End Property
#End Region

#Region "CUSTOM FUNCTIONS"

	Public Async Function GetItemsAsync(ByVal DueDate As Date, ByVal MarkAsProcessing As Boolean) As Task(Of ServerModelListReplyContext(Of PaymentSchedule_SelectDuePaymentsModel))
		' MarkAsProcessing is passed straight to the server call with the due date. The reply is
		' returned even when it failed, so the caller can check Success.
		Dim ServerReply As ServerModelListReplyContext(Of PaymentSchedule_SelectDuePaymentsModel) = Await (New Tortenix.Xperios.DataProxy.PaymentScheduleProxy(Me.UseMaster, False)).SelectDuePaymentsAsync(DueDate, MarkAsProcessing)
		Await Me.LoadListAsync(ServerReply)
		Return ServerReply
	End Function

	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of PaymentSchedule_SelectDuePaymentsModel)) As Task
		' On a failed reply VmList keeps its earlier items, but the refresh below still runs.
		If ServerReply.Success Then
			' Clearing first stops items from an earlier load from mixing with the new ones.
			Me.VmList.Clear()
			For Each ItemModel As PaymentSchedule_SelectDuePaymentsModel In ServerReply.ModelList
				' Each item's data load is awaited before the next starts, so items load one at a
				' time in the order the server returned them.
				Await (New PaymentSchedule_SelectDuePaymentsViewModel(Me, True) With {.ItemModel = ItemModel}).InitialiseDataloadAsync()
			Next
			' VmList is announced once, after every item has loaded, not once for each item.
			Me.RaisePropertyChanged("VmList")
		End If
		Me.RefreshCollectionList(SetCurrentRecordEnum.First)
	End Function

#End Region

End Class
