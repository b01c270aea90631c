' Drives a dialog listing the required-resources bookings held in a pupil activity collection.
' InitialiseViewModel builds and configures that collection and the resource assignment, contact
' activity and contact ledger collections, so it must run before any member that reads them. The
' data load fetches a fixed set of lookups and then the required-assignment hire list for Staff or
' ChildCare, depending on the menu parameter. Commands go first to the base class, then to
' handlers here, then to the pupil activity collection and finally to the communication handler.
' Saving writes pupil activities first and contact activities second.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models.ServiceTypeModel

Public Class BusManResourcesRequiredListViewModel
	Inherits DialogViewModel

	Implements IActivityServiceViewModel


#Region "Private properties"

	''' <summary>
	''' Backing fields for the IActivityServiceViewModel collections; the collections created in
	''' InitialiseViewModel receive Me, so they can reach these through the interface.
	''' </summary>
	Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
	Private m_DiaryViewModelCollection As DiaryViewModelCollection
	Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
	Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
	Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
	Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection

	''' <summary>
	''' Backs PupilActivityLoaded, which LoadActiveListAsync sets once the lookups and hire list
	''' have been requested, whether or not the hire request succeeded.
	''' </summary>
	Private m_PupilActivityLoaded As Boolean
#End Region

#Region "Public Properties"

	Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
		Get
			Return m_ContactLedgerViewModelCollection
		End Get
		Set(value As ContactLedgerViewModelCollection)

			' Raises the change notification only when ChangePropertyValue returns True; the same
			' pattern is used by every settable property below.
			If ChangePropertyValue(Of ContactLedgerViewModelCollection)(m_ContactLedgerViewModelCollection, value, "") Then
				RaisePropertyChanged("ContactLedgerViewModelCollection")
			End If

		End Set
	End Property

	Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
		Get
			Return m_DiaryViewModelCollection
		End Get
		Set(value As DiaryViewModelCollection)
			If ChangePropertyValue(Of DiaryViewModelCollection)(m_DiaryViewModelCollection, value, "") Then
				RaisePropertyChanged("DiaryViewModelCollection")
			End If

		End Set
	End Property

	Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
		Get
			Return m_ContactActivityViewModelCollection
		End Get
		Set(value As ContactActivityViewModelCollection)
			If ChangePropertyValue(Of ContactActivityViewModelCollection)(m_ContactActivityViewModelCollection, value, "") Then
				RaisePropertyChanged("ContactActivityViewModelCollection")
			End If

		End Set
	End Property

	Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
		Get
			Return m_ActivityPlanViewModelCollection
		End Get
		Set(value As ActivityPlanViewModelCollection)
			If ChangePropertyValue(Of ActivityPlanViewModelCollection)(m_ActivityPlanViewModelCollection, value, "") Then
				RaisePropertyChanged("ActivityPlanViewModelCollection")
			End If

		End Set
	End Property

	Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
		Get
			Return m_PupilActivityViewModelCollection
		End Get
		Set(value As PupilActivityViewModelCollection)
			If ChangePropertyValue(Of PupilActivityViewModelCollection)(m_PupilActivityViewModelCollection, value, "") Then
				RaisePropertyChanged("PupilActivityViewModelCollection")
			End If

		End Set
	End Property

	Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
		Get
			Return m_ResourceAssignmentViewModelCollection
		End Get
		Set(value As ResourceAssignmentViewModelCollection)
			If ChangePropertyValue(Of ResourceAssignmentViewModelCollection)(m_ResourceAssignmentViewModelCollection, value, "") Then
				RaisePropertyChanged("ResourceAssignmentViewModelCollection")
			End If

		End Set
	End Property

	''' <summary>
	''' The schedule, diary and payment-schedule flags are fixed at False for this dialog; only
	''' IsOnFinanceView depends on state.
	''' </summary>
	Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView

		Get
			Return False

		End Get
	End Property

	Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
		Get
			Return False
		End Get
	End Property

	Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
		Get
			' Reads PupilActivityViewModelCollection without a null check, so it throws a
			' NullReferenceException if read before InitialiseViewModel has created the
			' collection.
			Return PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab

		End Get
	End Property

	Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
		Get
			Return False
		End Get
	End Property

	Public Property PupilActivityLoaded As Boolean
		Get
			Return m_PupilActivityLoaded
		End Get
		Set(value As Boolean)

			If ChangePropertyValue(Of Boolean)(m_PupilActivityLoaded, value, "") Then
				RaisePropertyChanged("PupilActivityLoaded")
			End If

		End Set
	End Property
#End Region


	'======================================================
	'Service called from the framework when the window 
	'loads
	'======================================================
	Public Overrides Sub InitialiseViewModel()

		' Turns off the base standard menu actions; the toolbar is instead assembled in
		' DefineMenuToolBar from the collection's pupil activity tools.
		UseStandardMenuActions = False

		' Configures the collection as a list tab that shows pupil, debtor and status columns but
		' hides activity type and finance, with filtering off.
		PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, False) With {.FilterOn = False,
																							  .ShowActivityTypeInGrid = False,
																							  .ShowDebtor = True,
																							 .ShowPupil = True,
																							 .ShowFinance = False,
																							 .ShowPupilDetailsInGrid = True,
																							 .ShowStatusInGrid = True,
																							 .OnPupilActivityListTab = True}

		' With the "Organisations" parameter the grid shows the debtor contact name in place of
		' pupil details; LoadActiveListAsync applies the same test when it chooses the service
		' category.
		If Me.MenuItem.ItemParam = "Organisations" Then
			'Are we working with activitues and childcare services via the organisation module?
			PupilActivityViewModelCollection.ShowPupilDetailsInGrid = False
			PupilActivityViewModelCollection.ShowPupil = False
			PupilActivityViewModelCollection.ShowDebtorContactNameInGrid = True
		End If


		' These collections are assigned before MyBase.InitialiseViewModel runs, so base
		' initialisation already sees every collection this dialog creates.
		ResourceAssignmentViewModelCollection = New ResourceAssignmentViewModelCollection(Me, Me, False)
		ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
		ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)

		MyBase.InitialiseViewModel()
	End Sub

	'======================================================
	'Framework procedure
	'Returns define ToolBar buttons to be displayed in the
	'Windows RibbonBar
	'======================================================
	Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)


		' The base call fills Me.ToolBarItems, and the pupil activity tools for the
		' ResourcesRequired category are then merged into that same list.
		MyBase.DefineMenuToolBar()

		MergeToolbars(Me.ToolBarItems, PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeCategorySetEnum.ResourcesRequired, True))


		Return Me.ToolBarItems

	End Function

	Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

		Dim Result As Boolean?

		' The base class decides first and Nothing means it has no opinion; for example, a base
		' result of False hides the tool even when the collection would show it.
		Result = MyBase.ShowToolBarTool(ToolBarItemKey)

		If Result Is Nothing Then
			Return PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)
		Else
			Return Result
		End If


	End Function

	Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

		' Lookups and the hire list are loaded before the base data load runs.
		Await LoadActiveListAsync()

		Return Await MyBase.InitialiseDataloadAsync()

	End Function


	Public Overrides Async Function SaveDataAsync() As Task(Of Core.ServerReplyContext)

		Dim CommandReply As ServerReplyContext

		'Cascade the save down into nested child viewmodels and if required nested viewmodels
		CommandReply = Await PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.Save)
		' Contact activities are saved only when the pupil activity save succeeded, and the list
		' is refreshed only when both succeed. The reply returned comes from the last save
		' attempted, so a pupil activity failure is returned without the contact save being tried.
		If CommandReply.Success Then

			'need to use the activities list
			CommandReply = Await ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.Save)

			If CommandReply.Success Then
				PupilActivityViewModelCollection.RefreshCollectionList()
			End If
		End If

		Return CommandReply

	End Function


	Public Async Function LoadActiveListAsync() As Task

		Dim load As Boolean

		Dim ServiceType As ServiceTypeCategoryEnum

		load = Await PupilActivityViewModelCollection.LoadLookupsAsync

		' Each list lookup is awaited in turn, so they load one after another in the order shown
		' rather than in parallel.
		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYear)
		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYearTerm)
		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ActivityRate)
		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.DiscountCode)
		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Pupil)
		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ServiceType)
		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Remission)
		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Subsidy)

		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ResourceGroup)
		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ResourceType)

		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Activity)
		Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.LedgerCode)

		' The service category defaults to Staff; a menu parameter of "Organisations" switches it
		' to ChildCare for the hire lookup.
		ServiceType = ServiceTypeCategoryEnum.Staff
		If MenuItem.ItemParam = "Organisations" Then
			ServiceType = ServiceTypeCategoryEnum.ChildCare
		End If


		Dim CommandReply = Await PupilActivityViewModelCollection.HireLookupRequiredAssignmentAsync(ServiceType)


		' When the lookup fails, the error is displayed but loading continues. When it succeeds, a
		' change is raised for vmUnassignedHires so bound views re-read that list, and the toolbar
		' is refreshed once.
		If Not (CommandReply.Success) Then
			BaseViewModel.DisplayErrorMessage("Read Hire List", CommandReply.ErrorContext, True, Nothing)
		Else
			PupilActivityViewModelCollection.RaisePropertyChanged("vmUnassignedHires")
			ToolbarCoordinator.RefreshToolbarOnce()

		End If

		' Set even after a failed hire lookup, so this flag marks that loading finished, not that
		' it succeeded.
		PupilActivityLoaded = True


	End Function

	Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of Core.CommandReplyContext)

		Dim CommandReply As CommandReplyContext

		' Commands the base class processes are returned unchanged; only the remaining commands
		' reach the cases below.
		CommandReply = Await MyBase.ProcessCommandAsync(Param)

		If Not (CommandReply.CommandProcessed) Then

			Select Case CStr(Param)

				' Modified is cleared only when the save succeeds. The command is reported as
				' processed either way because any failure has already been displayed here.
				Case "SaveRecord"
					'You will need to edit SaveDataAsync to either save dirty viewmodels or models

					Dim Reply = Await SaveDataAsync()

					If Not (Reply.Success) Then
						BaseViewModel.DisplayErrorMessage("Update Changes", Reply.ErrorContext, False, Nothing)
					Else
						Modified = False
					End If

					CommandReply = New CommandReplyContext(True)

				Case "ExportToExcel"
					' Exports the grid bound to the pupil activity collection and always reports
					' the command as processed.
					BaseViewModel.ExportGridToExcel(PupilActivityViewModelCollection)

					CommandReply = New CommandReplyContext(True)

				Case Else
					' Unhandled commands go to the pupil activity collection and then to the
					' communication handler; the reply returned is from the last handler tried.
					CommandReply = Await PupilActivityViewModelCollection.ProcessCommandAsync(Param)

					If Not (CommandReply.CommandProcessed) Then
						CommandReply = Await ProcessCommunicationCommandAsync(CStr(Param))
					End If



			End Select
		End If

		Return CommandReply

	End Function


End Class
