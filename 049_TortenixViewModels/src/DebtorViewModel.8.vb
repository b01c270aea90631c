' Routes a command string from the debtor record card to the collection that owns the current
' activity. The selected tab picks the path first, then the activity's service-type category. Each
' activity branch awaits the debtor's service-type lookups and then the owning collection's
' lookups. It then finds the service-type model whose ID matches the activity and passes the
' command, that model and the activity description to the collection. The collection's Boolean
' reply becomes the result, and tabs or categories with no branch reply False.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class DebtorViewModel
	Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.DebtorModel)
	Implements IContactTypeViewModel

#Region "Command processing method"

	' 10.12 changes
	Public Overrides Async Function ProcessCommandAsync(ByVal Param As String) As Task(Of CommandReplyContext)

		' Stays False unless an activity branch below assigns the collection's reply, so the
		' ledger tab, any other tab and any unlisted category all answer False.
		Dim success As Boolean = False
		Dim Command As String = Param
		Select Case SelectedTabIndex
			Case TabIndexEnum.TabLedger
				Dim tabTitle As String = ""
				' Individual contacts get title, first and last name joined by single spaces: Dr,
				' A, B gives "Dr A B", and an empty part still leaves its space. Other contacts
				' use the contact name as it stands.
				If ContactViewModel.Individual Then
					tabTitle = ContactViewModel.Title & " " & ContactViewModel.FirstName & " " & ContactViewModel.LastName
				Else
					tabTitle = ContactViewModel.ContactName
				End If

			Case TabIndexEnum.TabActivity
				' The category of the selected list item picks the branch. Each branch then
				' converts that item to the matching view model type, which fails at runtime if
				' the item is of another type.
				Select Case PupilActivityViewModelCollection.CurrentListViewModel.ActivityServiceTypeCategory
					Case ServiceTypeModel.ServiceTypeCategoryEnum.Audition
						Dim activity As AuditionApplicantViewModel = PupilActivityViewModelCollection.CurrentListViewModel
						' 07.04.14 changes
						' 3.14 changes
						Await LoadListLookups(vmDebtorListLookupEnum.ServiceType)
						' need to populate parent lookups
						Await activity.ParentCollection.LoadLookups()
						' This fresh instance is replaced by the search result on the next line,
						' so its defaults never reach the collection.
						Dim currentServiceTypeModel = New Models.LKServiceTypeModel
						' This search runs only after the service-type lookups have been
						' awaited, so that load must stay ahead of it. If no entry has the
						' activity's service type, FirstOrDefault returns Nothing and reading
						' LKServiceTypeModel throws. With duplicate IDs the first match wins.
						currentServiceTypeModel = (From c In ServiceTypeLK Where c.ID = activity.ActivityServiceType).FirstOrDefault.LKServiceTypeModel
						' The command text goes through unchanged, and whatever the collection
						' returns becomes this method's reply.
						success = Await activity.ParentCollection.ProcessActivityCommandAsync(Param, currentServiceTypeModel, activity.ActivityDsc)

					Case ServiceTypeModel.ServiceTypeCategoryEnum.Event
						Dim activity As EventDelegateViewModel = PupilActivityViewModelCollection.CurrentListViewModel
						' 07.04.14 changes
						' 3.14 changes
						Await LoadListLookups(vmDebtorListLookupEnum.ServiceType)
						' Same order as the audition branch: debtor lookups, then the collection's
						' own, then the search.
						Await activity.ParentCollection.LoadLookups()
						Dim currentServiceTypeModel = New Models.LKServiceTypeModel
						currentServiceTypeModel = (From c In ServiceTypeLK Where c.ID = activity.ActivityServiceType).FirstOrDefault.LKServiceTypeModel
						success = Await activity.ParentCollection.ProcessActivityCommandAsync(Param, currentServiceTypeModel, activity.ActivityDsc)

					Case ServiceTypeModel.ServiceTypeCategoryEnum.ExamSessionApplication ' 20.08.12
						Dim activity As ExamSessionApplicantViewModel = PupilActivityViewModelCollection.CurrentListViewModel
						' 07.04.14 changes
						' 3.14 changes
						Await LoadListLookups(vmDebtorListLookupEnum.ServiceType)
						Await activity.ParentCollection.LoadLookups()
						Dim currentServiceTypeModel = New Models.LKServiceTypeModel
						currentServiceTypeModel = (From c In ServiceTypeLK Where c.ID = activity.ActivityServiceType).FirstOrDefault.LKServiceTypeModel
						success = Await activity.ParentCollection.ProcessActivityCommandAsync(Param, currentServiceTypeModel, activity.ActivityDsc)

					Case ServiceTypeModel.ServiceTypeCategoryEnum.Study ' added 08.06.11
						Dim activity As StudyMemberViewModel = PupilActivityViewModelCollection.CurrentListViewModel
						' 07.04.14 changes
						' 3.14 changes
						Await LoadListLookups(vmDebtorListLookupEnum.ServiceType)
						Await activity.ParentCollection.LoadLookups()
						Dim currentServiceTypeModel = New Models.LKServiceTypeModel
						currentServiceTypeModel = (From c In ServiceTypeLK Where c.ID = activity.ActivityServiceType).FirstOrDefault.LKServiceTypeModel
						success = Await activity.ParentCollection.ProcessActivityCommandAsync(Param, currentServiceTypeModel, activity.ActivityDsc)

					Case ServiceTypeModel.ServiceTypeCategoryEnum.Course ' added 08.06.11
						Dim activity As GroupMemberViewModel = PupilActivityViewModelCollection.CurrentListViewModel
						' 07.04.14 changes
						' 3.14 changes
						Await LoadListLookups(vmDebtorListLookupEnum.ServiceType)
						Await activity.ParentCollection.LoadLookups()
						Dim currentServiceTypeModel = New Models.LKServiceTypeModel
						currentServiceTypeModel = (From c In ServiceTypeLK Where c.ID = activity.ActivityServiceType).FirstOrDefault.LKServiceTypeModel
						success = Await activity.ParentCollection.ProcessActivityCommandAsync(Param, currentServiceTypeModel, activity.ActivityDsc)

					' Tuition and Group categories share one view model type and one branch.
					Case ServiceTypeModel.ServiceTypeCategoryEnum.Tuition,
						ServiceTypeModel.ServiceTypeCategoryEnum.Group ' 05.10.14 changes
						Dim activity As TuitionApplicantViewModel = PupilActivityViewModelCollection.CurrentListViewModel
						' 07.04.14 changes
						' 3.14 changes
						Await LoadListLookups(vmDebtorListLookupEnum.ServiceType)
						Await activity.ParentCollection.LoadLookups()
						Dim currentServiceTypeModel = New Models.LKServiceTypeModel
						currentServiceTypeModel = (From c In ServiceTypeLK Where c.ID = activity.ActivityServiceType).FirstOrDefault.LKServiceTypeModel
						' Unlike the other branches, the activity itself is also passed, ahead of
						' the service-type model.
						success = Await activity.ParentCollection.ProcessActivityCommandAsync(Param, activity, currentServiceTypeModel, activity.ActivityDsc)

					Case ServiceTypeModel.ServiceTypeCategoryEnum.Hire
						' Hire follows the same load, search and call steps as the audition
						' branch.
						Dim activity As HireViewModel = PupilActivityViewModelCollection.CurrentListViewModel
						' 07.04.14 changes
						' 3.14 changes
						Await LoadListLookups(vmDebtorListLookupEnum.ServiceType)
						Await activity.ParentCollection.LoadLookups()
						Dim currentServiceTypeModel = New Models.LKServiceTypeModel
						currentServiceTypeModel = (From c In ServiceTypeLK Where c.ID = activity.ActivityServiceType).FirstOrDefault.LKServiceTypeModel
						success = Await activity.ParentCollection.ProcessActivityCommandAsync(Param, currentServiceTypeModel, activity.ActivityDsc)

				End Select
		End Select

		' Wraps the flag in a reply. Nothing here catches exceptions, so a failed search or
		' conversion reaches the caller instead of returning False.
		Return New CommandReplyContext(success)

	End Function

#End Region

End Class
