' Builds the view model for one day cell of a year calendar, which is reached from the day up
' through WeekViewModel, MonthViewModel and YearViewModel to a shared
' NonWorkingTimeViewModelCollection. Settable fields raise change notices for themselves and for
' the read-only properties derived from them, such as colours, icon and visibility. Pressing the
' cell's command marks this day as selected, opens the edit view in edit mode, and for the
' organisation type starts a background load of linked service types and contacts. LinkedItem is
' the row type for that linked-item grid.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class DayViewModel
	Inherits BaseViewModel

	''' <summary>
	''' Parent link that LoadLinkedItemsAsync and ButtonCommandExecute walk up through, so the chain
	''' up to YearViewModel.NonWorkingTimeViewModelCollection must be set before the command runs.
	''' </summary>
	Public Property WeekViewModel As WeekViewModel
	Public ReadOnly Property IsToday As Boolean
		Get
			' Compares against today's date at midnight, so a DayDate that carries a time part
			' (for example 14:00 today) gives False.
			Return DayDate = Date.Now.Date
		End Get
	End Property
	Public ReadOnly Property IsWeekend As Boolean
		Get
			Return DayDate.DayOfWeek = DayOfWeek.Saturday OrElse DayDate.DayOfWeek = DayOfWeek.Sunday
		End Get
	End Property

	Public ReadOnly Property DayDate_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("DayDate_Label", "Day Date")
		End Get
	End Property

	Private m_DayDate As Date
	Public Property DayDate As Date
		Get
			Return m_DayDate
		End Get
		Set(value As Date)
			' Notifications are raised only when ChangePropertyValue returns True; the same
			' pattern is used by every settable property below.
			If ChangePropertyValue(Of Date)(m_DayDate, value) = True Then
				RaisePropertyChanged("DayDate")
			End If
		End Set
	End Property

	Private m_DayDsc As String
	Public Property DayDsc As String
		Get
			Return m_DayDsc
		End Get
		Set(value As String)
			If ChangePropertyValue(Of String)(m_DayDsc, value) = True Then
				RaisePropertyChanged("DayDsc")
			End If
		End Set
	End Property

	Private m_MorningFlag As Boolean
	Public Property MorningFlag As Boolean
		Get
			Return m_MorningFlag
		End Get
		Set(value As Boolean)
			If ChangePropertyValue(Of Boolean)(m_MorningFlag, value) = True Then
				RaisePropertyChanged("MorningFlag")
				' MorningColour is derived from this flag, so bound colour updates need this extra
				' notice.
				RaisePropertyChanged("MorningColour")
			End If
		End Set
	End Property

	Private m_AfternoonFlag As Boolean
	Public Property AfternoonFlag As Boolean
		Get
			Return m_AfternoonFlag
		End Get
		Set(value As Boolean)
			If ChangePropertyValue(Of Boolean)(m_AfternoonFlag, value) = True Then
				RaisePropertyChanged("AfternoonFlag")
				RaisePropertyChanged("AfternoonColour")
			End If
		End Set
	End Property

	Private m_BankHoliday As Boolean
	Public Property BankHoliday As Boolean
		Get
			Return m_BankHoliday
		End Get
		Set(value As Boolean)
			If ChangePropertyValue(Of Boolean)(m_BankHoliday, value) = True Then
				RaisePropertyChanged("BankHoliday")
				' Icon and IconVisible both read BankHoliday, so both are re-announced when it
				' changes.
				RaisePropertyChanged("Icon")
				RaisePropertyChanged("IconVisible")
			End If
		End Set
	End Property

	Private m_BankHolidayName As String
	Public Property BankHolidayName As String
		Get
			Return m_BankHolidayName
		End Get
		Set(value As String)
			If ChangePropertyValue(Of String)(m_BankHolidayName, value) = True Then
				RaisePropertyChanged("BankHolidayName")
			End If
		End Set
	End Property

	Public ReadOnly Property Description_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("Description_Label", "Description")
		End Get
	End Property

	Public ReadOnly Property Description As String
		Get
			Dim xResult As String
			' With no non-working time attached, the description is an empty string rather than
			' Nothing.
			If NonWorkingTimeViewModel Is Nothing Then
				xResult = ""
			Else
				xResult = NonWorkingTimeViewModel.Description
			End If
			Return xResult
		End Get
	End Property

	Public ReadOnly Property Description_Visible As Boolean
		Get
			Dim xResult As Boolean
			' Shown when a non-working time is attached and its ItemModel is either absent or not
			' marked deleted; an attached record whose ItemModel.IsDeleted is True is hidden.
			If NonWorkingTimeViewModel Is Nothing = False AndAlso (NonWorkingTimeViewModel.ItemModel Is Nothing OrElse NonWorkingTimeViewModel.ItemModel.IsDeleted = False) Then
				xResult = True
			Else
				xResult = False
			End If

			Return xResult
		End Get
	End Property

	Public ReadOnly Property TimeSpan_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("TimeSpan_Label", "Time Span")
		End Get
	End Property

	Public ReadOnly Property TimeSpan As String
		Get
			Dim xResult As String
			' Both flags give "All Day", morning only gives "Morning", and every other case,
			' including both flags False, gives "Afternoon".
			If MorningFlag = True AndAlso AfternoonFlag = True Then
				xResult = "All Day"
			ElseIf MorningFlag = True Then
				xResult = "Morning"
			Else
				xResult = "Afternoon"
			End If
			Return xResult
		End Get
	End Property

	Public ReadOnly Property TimeSpan_Visible As Boolean
		Get
			Dim xResult As Boolean
			If NonWorkingTimeViewModel Is Nothing = False AndAlso (NonWorkingTimeViewModel.ItemModel Is Nothing OrElse NonWorkingTimeViewModel.ItemModel.IsDeleted = False) Then
				xResult = True
			Else
				xResult = False
			End If

			Return xResult
		End Get
	End Property


	Private m_NonWorkingTimeViewModel As NonWorkingTimeViewModel
	Public Property NonWorkingTimeViewModel As NonWorkingTimeViewModel
		Get
			Return m_NonWorkingTimeViewModel
		End Get
		Set(value As NonWorkingTimeViewModel)
			If ChangePropertyValue(Of NonWorkingTimeViewModel)(m_NonWorkingTimeViewModel, value) = True Then
				RaisePropertyChanged("NonWorkingTimeViewModel")
				' Description, Description_Visible and TimeSpan_Visible all read
				' NonWorkingTimeViewModel, so they are re-announced whenever it is replaced.
				RaisePropertyChanged("Description")
				RaisePropertyChanged("Description_Visible")
				RaisePropertyChanged("TimeSpan_Visible")
			End If
		End Set
	End Property


	Public ReadOnly Property MorningColour As TortenixCoreEnums.StandardColoursEnum
		Get
			Dim xResult As TortenixCoreEnums.StandardColoursEnum
			If MorningFlag = True Then
				' Morning half is filled with BackgroundContrast5 when flagged, otherwise left
				' Transparent; AfternoonColour follows the same rule.
				xResult = TortenixCoreEnums.StandardColoursEnum.BackgroundContrast5
			Else
				xResult = TortenixCoreEnums.StandardColoursEnum.Transparent
			End If
			Return xResult
		End Get
	End Property

	Public ReadOnly Property AfternoonColour As TortenixCoreEnums.StandardColoursEnum
		Get
			Dim xResult As TortenixCoreEnums.StandardColoursEnum
			If AfternoonFlag = True Then
				xResult = TortenixCoreEnums.StandardColoursEnum.BackgroundContrast5
			Else
				xResult = TortenixCoreEnums.StandardColoursEnum.Transparent
			End If
			Return xResult
		End Get
	End Property

	Public ReadOnly Property Icon As String
		Get
			Dim xResult As String
			If BankHoliday = True Then
				xResult = "BankHoliday"
			Else
				' Nothing means no icon; IconVisible gives the matching True or False from the
				' same flag.
				xResult = Nothing
			End If
			Return xResult
		End Get
	End Property

	Public ReadOnly Property IconVisible As Boolean
		Get
			Dim xResult As Boolean
			If BankHoliday = True Then
				xResult = True
			Else
				xResult = False
			End If
			Return xResult
		End Get
	End Property

	Private m_NonWorkingTimeExists As Boolean
	Public Property NonWorkingTimeExists As Boolean
		Get
			Return m_NonWorkingTimeExists
		End Get
		Set(value As Boolean)
			If ChangePropertyValue(Of Boolean)(m_NonWorkingTimeExists, value) = True Then
				RaisePropertyChanged("NonWorkingTimeExists")
			End If
		End Set
	End Property


	''' <summary>
	''' Stays Nothing until LoadLinkedItemsAsync runs; that Nothing check is what allows the list to
	''' load only once per day.
	''' </summary>
	Private m_LinkedItem As List(Of LinkedItem)
	Public Property LinkedItems As List(Of LinkedItem)
		Get
			Return m_LinkedItem
		End Get
		Set(value As List(Of LinkedItem))
			If ChangePropertyValue(Of List(Of LinkedItem))(m_LinkedItem, value) = True Then
				RaisePropertyChanged("LinkedItems")
			End If
		End Set
	End Property

	Public ReadOnly Property LinkedItemType_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("LinkedItemType_ColLabel", "Linked Item Type")
		End Get
	End Property

	Public ReadOnly Property LinkedItemName_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("LinkedItemName_ColLabel", "Linked Item Name")
		End Get
	End Property

	Public ReadOnly Property TimePeriod_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("TimePeriod_ColLabel", "Time Period")
		End Get
	End Property

	Public ReadOnly Property Description_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("Description_ColLabel", "Description")
		End Get
	End Property


	Private m_ButtonCommand As Object
	Public ReadOnly Property ButtonCommand As Object
		Get
			' The command is created on the first read through the factory resolved from
			' Bootstrapper, then cached, so later reads return the same instance.
			If m_ButtonCommand Is Nothing Then
				Dim xCommandFactory As ICommandFactory
				xCommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
				m_ButtonCommand = xCommandFactory.CreateCommandInstance(AddressOf ButtonCommandExecute, AddressOf CommandCanExecute)
			End If
			Return m_ButtonCommand
		End Get
	End Property

	Private Function CommandCanExecute() As Boolean
		Dim xResult As Boolean

		' Disables the button while the base class reports a command is executing.
		If ExecutingCommand = True Then
			xResult = False
		Else
			xResult = True
		End If

		Return xResult
	End Function

	Private Async Function LoadLinkedItemsAsync() As Task
		' Runs only for days flagged as having non-working time and only while LinkedItems is
		' still Nothing.
		If NonWorkingTimeExists = True AndAlso LinkedItems Is Nothing = True Then
			' The list is assigned before the first await, so a second call made while this one is
			' still loading finds it non-Nothing and skips.
			LinkedItems = New List(Of LinkedItem)

			Using xProxy As New ServiceTypeProxy
				' Service-type rows come from every non-working time in the year collection that
				' has a ServiceType and whose FromDate falls on this day.
				For Each xVM As NonWorkingTimeViewModel In WeekViewModel.MonthViewModel.YearViewModel.NonWorkingTimeViewModelCollection.VmList.Where(Function(x) x.ServiceType Is Nothing = False AndAlso x.FromDate.Date = DayDate.Date)
					Dim xCtxt As ServerLKModelReplyContext(Of LKServiceTypeModel) = Await xProxy.ServiceTypeLookupItemAsync(xVM.ServiceType.Value)
					If xCtxt.Success Then
						Dim xItem As New LinkedItem With {.LinkedItemType = "Service Type", .LinkedItemName = xCtxt.Model.ServiceTypeDsc, .Description = xVM.Description}
						' Periods come from the hours: FromDate at 00:xx with ToDate at 13:00 or
						' later gives "All Day", FromDate at 00:xx with ToDate at 12:00 gives
						' "Morning" (12 is not above 12), and any FromDate hour other than 0 gives
						' "Afternoon".
						If xVM.FromDate.Hour = 0 Then
							If xVM.ToDate.Hour > 12 Then
								xItem.TimePeriod = "All Day"
							Else
								xItem.TimePeriod = "Morning"
							End If
						Else
							xItem.TimePeriod = "Afternoon"
						End If
						LinkedItems.Add(xItem)
					Else
						' A failed lookup shows an error and the loop continues, so the remaining
						' rows still load.
						BaseViewModel.DisplayErrorMessage("Load Linked Items", xCtxt.ErrorContext, True)
					End If
				Next
			End Using

			Using xProxy As New ContactProxy
				' Contact rows need a ContactID that is set and that differs from the all-F GUID,
				' on this day's date.
				For Each xVM As NonWorkingTimeViewModel In WeekViewModel.MonthViewModel.YearViewModel.NonWorkingTimeViewModelCollection.VmList.Where(Function(x) x.ContactID Is Nothing = False AndAlso x.ContactID <> Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF") AndAlso x.FromDate.Date = DayDate.Date)
					Dim xCtxt As ServerLKModelReplyContext(Of LKContactModel) = Await xProxy.ContactLookupItemAsync(xVM.ContactID.Value)
					If xCtxt.Success Then
						Dim xItem As New LinkedItem With {.LinkedItemType = "Contact", .LinkedItemName = xCtxt.Model.ContactName}
						' Individuals are named by first and last name joined with a space; other
						' contacts keep ContactName. Contact rows get no Description.
						If xCtxt.Model.Individual = True Then
							xItem.LinkedItemName = CombineWithSpace(xCtxt.Model.FirstName, xCtxt.Model.LastName)
						End If
						If xVM.FromDate.Hour = 0 Then
							If xVM.ToDate.Hour > 12 Then
								xItem.TimePeriod = "All Day"
							Else
								xItem.TimePeriod = "Morning"
							End If
						Else
							xItem.TimePeriod = "Afternoon"
						End If
						LinkedItems.Add(xItem)
					Else
						BaseViewModel.DisplayErrorMessage("Load Linked Items", xCtxt.ErrorContext, True)
					End If
				Next
			End Using

			' List(Of T) raises no change events of its own, so this one notice after both loops
			' is what makes bindings show the added rows.
			RaisePropertyChanged("LinkedItems")
		End If
	End Function

	Private Sub ButtonCommandExecute(ByVal Param As String)

		WeekViewModel.MonthViewModel.YearViewModel.NonWorkingTimeViewModelCollection.SelectedDayViewModel = Me

		If WeekViewModel.MonthViewModel.YearViewModel.NonWorkingTimeViewModelCollection.RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
			' The third argument is True only when the button parameter is "Afternoon".
			WeekViewModel.MonthViewModel.YearViewModel.NonWorkingTimeViewModelCollection.DisplayEditView(NonWorkingTimeViewModel, Me, (Param = "Afternoon"))
		End If

		If WeekViewModel.MonthViewModel.YearViewModel.NonWorkingTimeViewModelCollection.NonWorkingTimeType = NonWorkingTimeViewModelCollection.NonWorkingTimeTypeEnum.Organisation Then
			' The load runs on a thread-pool task that is not awaited, so this method returns
			' before the linked items are filled.
			Task.Run(Function() LoadLinkedItemsAsync())
		End If

	End Sub


End Class

''' <summary>
''' Holds one grid row of type, name, time period and description, each raising its own change
''' notice.
''' </summary>
Public Class LinkedItem
	Inherits BaseViewModel

	Private m_LinkedItemType As String
	Public Property LinkedItemType As String
		Get
			Return m_LinkedItemType
		End Get
		Set(value As String)
			If ChangePropertyValue(Of String)(m_LinkedItemType, value) = True Then
				RaisePropertyChanged("LinkedItemType")
			End If
		End Set
	End Property

	Private m_LinkedItemName As String
	Public Property LinkedItemName As String
		Get
			Return m_LinkedItemName
		End Get
		Set(value As String)
			If ChangePropertyValue(Of String)(m_LinkedItemName, value) = True Then
				RaisePropertyChanged("LinkedItemName")
			End If
		End Set
	End Property

	Private m_TimePeriod As String
	Public Property TimePeriod As String
		Get
			Return m_TimePeriod
		End Get
		Set(value As String)
			If ChangePropertyValue(Of String)(m_TimePeriod, value) = True Then
				RaisePropertyChanged("TimePeriod")
			End If
		End Set
	End Property

	Private m_Description As String
	Public Property Description As String
		Get
			Return m_Description
		End Get
		Set(value As String)
			If ChangePropertyValue(Of String)(m_Description, value) = True Then
				RaisePropertyChanged("Description")
			End If
		End Set
	End Property

End Class
