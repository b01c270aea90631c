' Loads the rows returned for a marketing list, data point and contact into a bindable list, and
' exposes each row's nullable Result for editing. GetItems fetches the rows through
' MarketingListProxy and passes the reply to LoadList, which rebuilds vmList. Each item view model
' adds itself to its parent's vmList from its constructor when Attach is set, so LoadList and Add
' never add items themselves. Editing Result marks the item, its model and, when the item is
' attached, the parent collection as modified.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports System.Threading.Tasks
Imports Tortenix.DataProxy

Public Class MarketingList_SelectDataPointValueViewModelCollection
	Inherits ListBaseViewModelCollection(Of MarketingList_SelectDataPointValueViewModel)

#Region "Constructors"

	Public Sub New()

	End Sub

	Public Sub New(ParentContainerViewModel As IContainerViewModel)

		' Grid of list of records
		Me.ParentRecordCardViewModel = Nothing
		Me.ParentViewModel = Nothing
		IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel

	End Sub

	''' <summary>
	''' When no ParentViewModel is passed, the parent record card also serves as the parent view
	''' model.
	''' </summary>
	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
	   ParentContainerViewModel As IContainerViewModel,
	   Optional ParentViewModel As ICommonViewModel = Nothing)

		' Grid of list of records (optionally restricted by the parent record)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If

		Me.ParentContainerViewModel = ParentContainerViewModel
	End Sub

#End Region

#Region "Item Load and Add"

	''' <summary>
	''' The list is rebuilt only from a successful reply, and a failed reply leaves the current
	''' items in place. Each new item attaches itself in its constructor, so NewItem is not used
	''' afterwards. One notification for vmList and one for vmFilteredList follow the loop, instead
	''' of one per row.
	''' </summary>
	Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of MarketingList_SelectDataPointValueModel))

		If ServerReply.Success Then

			vmList.Clear()
			For Each ItemModel In ServerReply.ModelList
				Dim NewItem As New MarketingList_SelectDataPointValueViewModel(Me, True) With {.ItemModel = ItemModel}
			Next
			RaisePropertyChanged("vmList")		' Refresh all records at once

			RaisePropertyChanged("vmFilteredList")
		End If

		' This runs whether or not the reply succeeded, so a failed reload still reapplies the
		' selection to the old items.
		If vmList.Count > 0 Then
			Call SetSelected(-1, True)
		End If

	End Sub

	''' <summary>
	''' The new row is appended through the constructor, without clearing the list or raising the
	''' list notifications.
	''' </summary>
	Public Function Add(MarketingList_SelectDataPointValueModel As MarketingList_SelectDataPointValueModel) As MarketingList_SelectDataPointValueViewModel

		Dim NewItem As New MarketingList_SelectDataPointValueViewModel(Me, True) With {.ItemModel = MarketingList_SelectDataPointValueModel}
		Return NewItem
	End Function

#End Region

#Region "Design Mode"

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
	End Sub

	Public Shared ReadOnly Property MarketingList_SelectDataPointValueViewModelCollection_DesignMode As MarketingList_SelectDataPointValueViewModelCollection
		Get
			' In design mode the item constructor skips attaching, so the design item has to be
			' added to vmList here.
			Dim vmMarketingList_SelectDataPointValueViewModelCollection = New MarketingList_SelectDataPointValueViewModelCollection(Nothing)
			vmMarketingList_SelectDataPointValueViewModelCollection.vmList.Add(MarketingList_SelectDataPointValueViewModel.MarketingList_SelectDataPointValueViewModel_DesignMode)

			Return vmMarketingList_SelectDataPointValueViewModelCollection
		End Get
	End Property

#End Region

#Region "Item Load"

	''' <summary>
	''' Each call uses a new proxy, and the reply is returned after loading so the caller can check
	''' Success.
	''' </summary>
	Public Async Function GetItems(MarketingList As Guid, DataPoint As Guid, ContactID As Guid) As Task(Of ServerModelListReplyContext(Of MarketingList_SelectDataPointValueModel))

		Dim dproxy = New MarketingListProxy
		Dim ServerReply = Await dproxy.SelectDataPointValueAsync(MarketingList, DataPoint, ContactID, False)
		LoadList(ServerReply)
		Return ServerReply

	End Function

#End Region
#Region "Load Lookups"

	''' <summary>
	''' There are no lookups, so this completes at once with True.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)

		Return Await Task.FromResult(True)
	End Function

#End Region

End Class

Public Class MarketingList_SelectDataPointValueViewModel
	Inherits ListItemBaseViewModel

#Region "Parent Collection"

	Public Property ParentCollection As MarketingList_SelectDataPointValueViewModelCollection

	Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return ParentCollection.ParentRecordCardViewModel
			End If
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return ParentCollection.ParentContainerViewModel
			End If
		End Get
	End Property

#End Region

#Region "Constructors"

	''' <summary>
	''' Outside design mode the item records its parent and, when Attach is True, appends itself to
	''' the parent's vmList. In design mode ParentCollection stays Nothing and Attached keeps its
	''' default.
	''' </summary>
	Public Sub New(ParentCollection As MarketingList_SelectDataPointValueViewModelCollection, Attach As Boolean)

		MyBase.New()
		If Not Bootstrapper.isDesignMode Then
			Me.ParentCollection = ParentCollection
			Attached = Attach
			If Attach Then Me.ParentCollection.vmList.Add(Me)
		End If

		Call ViewModelInitialisation()
	End Sub

	Private Sub ViewModelInitialisation()

		SelectedTabIndex = 0
		ItemTypeDsc = "MarketingList_SelectDataPointValues"
		If Not Bootstrapper.isDesignMode Then
			Call DefineMenuToolBar()
		End If

	End Sub

	Public Overloads Shared ReadOnly Property MarketingList_SelectDataPointValueViewModel_DesignMode() As MarketingList_SelectDataPointValueViewModel
		Get
			Dim vmMarketingList_SelectDataPointValueViewModel = New MarketingList_SelectDataPointValueViewModel(New MarketingList_SelectDataPointValueViewModelCollection, True)
			Dim mModel As MarketingList_SelectDataPointValueModel = New MarketingList_SelectDataPointValueModel()
			vmMarketingList_SelectDataPointValueViewModel.ItemModel = mModel

			Return vmMarketingList_SelectDataPointValueViewModel
		End Get
	End Property


#End Region

#Region "Item Model"

	''' <summary>
	''' The model is held in the base's ItemModelBase, and DirectCast requires it to be this model
	''' type or Nothing.
	''' </summary>
	Public Property ItemModel As MarketingList_SelectDataPointValueModel
		Get
			Return DirectCast(ItemModelBase, MarketingList_SelectDataPointValueModel)
		End Get
		Set(value As MarketingList_SelectDataPointValueModel)
			ItemModelBase = value
		End Set
	End Property

	<VSEditor("", "Result")>
	Public Property Result As Integer?
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			End If
			If ItemModel Is Nothing Then
				Return Nothing
			Else
				Return ItemModel.Result
			End If
		End Get
		Set(value As Integer?)
			' The old value is captured before ChangePropertyValue so that PropertyModified can
			' report it. Everything is marked modified even when the value did not change.
			Dim OldValue = ItemModel.Result
			Dim changed As Boolean = ChangePropertyValue(ItemModel.Result, value, "Result")
			If changed Then RaisePropertyChanged("Result")
			ItemModel.MarkAsModified()
			If Attached Then
				ParentCollection.Modified = True
			End If
			Modified = True
			PropertyModified(Of Integer?)("Result", OldValue, True)
		End Set
	End Property

	Public ReadOnly Property Result_Label As String
		Get
			Dim dsc As String = ""
			If Not UserGetLabelDsc("Result", dsc) Then
				dsc = Language.GetLanguageString("Result", "Result")
			End If
			Return dsc
		End Get
	End Property

	Public Property Result_IsChecked As Boolean
		Get
			Return Result.HasValue
		End Get
		Set(value As Boolean)
			' Unchecking clears Result through its setter, which marks the item modified. Checking
			' leaves Result untouched, so the box reads as checked only once Result holds a value.
			Dim oldValue = Result.HasValue
			If Not value Then
				Result = Nothing
			Else
			End If
			RaisePropertyChanged("Result_IsChecked")
			RaisePropertyChanged("Result_Visible")
			PropertyModified(Of Boolean)("Result_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property Result_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Result")
				Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				' In FilterMode a Result of 0 hides the field. A Result of Nothing makes the
				' comparison Nothing, which If treats as False, so an empty Result stays visible:
				' 0 gives False, while 5 or Nothing gives True.
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.FilterMode Then
						If Result = 0 Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Result_ToolTip As String
		Get
			Dim Dsc = UserDefinedToolTip("Result")
			If Dsc = "" Then
				Dsc = "Enter Result"
			End If
			Return Dsc
		End Get
	End Property

#End Region

#Region "Lookups and Dropdowns"


#End Region


#Region "Form width and height"

	Public ReadOnly Property FormWidth As Integer
		Get
			' A positive user width is used. A value of 0 or below falls back to 800, and
			' FormHeight falls back to 300 the same way.
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth()
			End If
			Return 800
		End Get
	End Property

	Public ReadOnly Property FormHeight As Integer
		Get
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight()
			End If
			Return 300
		End Get
	End Property

#End Region

End Class
