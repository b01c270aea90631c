' Supplies a pupil-activity list view model with its lookup lists, filter settings and links to
' sibling collections held by the root view model. Each lookup list comes from its own backing
' field, or, while IsDependancyViewModel is true, from ParentViewModel through GetValue with a
' string key; each Available variant narrows a list through FilterLookup. Filter properties store
' their value through ChangePropertyValue and raise change notifications only when the value
' actually changes; the academic year filter also reloads the records already in VmList. Sibling
' collections and the parent's view modes are read from RootViewModel, which must implement
' IActivityServiceViewModel; otherwise an error message is shown and Nothing or False is returned.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PupilActivityViewModelCollection : Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel) : Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel


#Region "Lookup ViewModel Lists"

#Region "Art Centre Lookups"

	''' <summary>
	''' Backing field for AcademicYearTermLK; its value is only visible through the getter while
	''' this instance is not a dependency view model.
	''' </summary>
	Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)

	''' <summary>
	'''  Gets or sets the AcademicYearViewModel code lookup View Model collection
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	<Category("List/Read Only Collections")>
	Public Property AcademicYearTermLK() As List(Of LKAcademicYearTermViewModel)
		Get
			' In dependency mode the list is fetched from the parent on every read, so bindings
			' see the parent's list; the setter below still writes the local field, and that value
			' stays hidden until IsDependancyViewModel turns False.
			If Not Me.IsDependancyViewModel Then
				Return Me.m_AcademicYearTermLK
			Else

				' The key is this property's own name. DirectCast throws InvalidCastException when
				' ParentViewModel does not implement IBaseViewModel, and a Nothing parent casts to
				' Nothing, so the GetValue call then throws NullReferenceException.
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKAcademicYearTermViewModel))("AcademicYearTermLK")
			End If

		End Get
		Set(value As List(Of LKAcademicYearTermViewModel))
			m_AcademicYearTermLK = value

		End Set
	End Property

	''' <summary>
	''' Backing field for AcademicYearLK, read under the same local-or-parent rule as the term list
	''' above.
	''' </summary>
	Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)

	''' <summary>
	'''  Gets or sets the AcademicYearViewModel code lookup View Model collection
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	<Category("List/Read Only Collections")>
	Public Property AcademicYearLK() As List(Of LKAcademicYearViewModel)
		Get
			' Same branch as AcademicYearTermLK: the local field while standalone, the parent's
			' "AcademicYearLK" value while dependent.
			If Not Me.IsDependancyViewModel Then
				Return Me.m_AcademicYearLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
			End If

		End Get
		Set(value As List(Of LKAcademicYearViewModel))
			m_AcademicYearLK = value

		End Set
	End Property

	''' <summary>
	'''  Filtered LK lookup list of the AcademicYear
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
		Get
			' A Nothing full list gives a Nothing result, so FilterLookup is never handed a
			' missing list and bindings simply show no items.
			If Me.AcademicYearLK Is Nothing Then Return Nothing
			' The full list comes through the AcademicYearLK getter, so in dependency mode the
			' parent's full list is narrowed here, under this instance's own "AcademicYear" key,
			' rather than taking a list the parent has already filtered.
			Return Me.FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", Me.AcademicYearLK)
		End Get
	End Property

	''' <summary>
	''' Backing field for the selected academic year; it changes only through the setter below,
	''' which also drives notifications and the reload.
	''' </summary>
	Private m_FilteredAcademicYear As LKAcademicYearViewModel
	<Category("Filters")>
	<Bindable(True)>
	Public Property FilteredAcademicYear() As LKAcademicYearViewModel
		Get
			Return m_FilteredAcademicYear
		End Get
		Set(value As LKAcademicYearViewModel)
			' ChangePropertyValue is used as the change test: only a True result leads to
			' notifications and a reload, so assigning the year already held does nothing further.
			If ChangePropertyValue(Me.m_FilteredAcademicYear, value, "") Then
				Me.RaisePropertyChanged("FilteredAcademicYear")
				' VmTuitionWaitingList is announced as changed together with the year, so any
				' binding on it re-reads it after every year change.
				Me.RaisePropertyChanged("VmTuitionWaitingList")

				' With an empty VmList no reload happens, so choosing a year before any records
				' are loaded only stores the choice; with, say, 12 loaded records the list is
				' refreshed straight away.
				If Me.VmList.Count > 0 Then
					' KeepCurrentSelection is passed so the refresh keeps the record the user had
					' selected instead of moving the selection.
					Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrentSelection)

				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Backing field for ShowAcademicYearFilter; False until first set, as for any Boolean field.
	''' </summary>
	Private m_ShowAcademicYearFilter As Boolean
	<Category("Filters")>
	<Bindable(True)>
	Public Property ShowAcademicYearFilter() As Boolean
		Get
			Return m_ShowAcademicYearFilter
		End Get
		Set(value As Boolean)
			' Only a real change passes this test, so the checked state below is not reset when
			' the same visibility is assigned again.
			If ChangePropertyValue(Me.m_ShowAcademicYearFilter, value, "") Then
				Me.RaisePropertyChanged("ShowAcademicYearFilter")
				' Ties the filter's checked state to its visibility: showing the filter checks it
				' and hiding it unchecks it, after the visibility notification has gone out.
				Me.AcademicYearFilter_IsChecked = value
			End If
		End Set
	End Property

	''' <summary>
	''' FilterBy selects which kind of filter applies, with FilteredKey below holding the chosen
	''' key.
	''' </summary>
	<Category("Filters")>
	<Bindable(True)>
	Public Property FilterBy() As FilterByEnum
		Get
			Return m_FilterBy
		End Get
		Set(value As FilterByEnum)
			' Only the FilterBy notification is raised; unlike FilteredAcademicYear, a change here
			' does not reload VmList, so any refresh must be started by whoever reacts to the
			' notification.
			If ChangePropertyValue(Me.m_FilterBy, value, "") Then
				Me.RaisePropertyChanged("FilterBy")
			End If
		End Set
	End Property

	''' <summary>
	''' Backing field for FilteredKey; a Guid field starts as Guid.Empty.
	''' </summary>
	Private m_FilteredKey As Guid
	<Category("Filters")>
	<Bindable(True)>
	Public Property FilteredKey() As Guid
		Get
			Return m_FilteredKey
		End Get
		Set(value As Guid)
			' On a fresh instance, assigning Guid.Empty is no change, so no notification is
			' raised; any other Guid raises FilteredKey once.
			If ChangePropertyValue(Me.m_FilteredKey, value, "") Then
				Me.RaisePropertyChanged("FilteredKey")
			End If
		End Set
	End Property


	''' <summary>
	''' Backing field for UseAreaFilter; False until set.
	''' </summary>
	Private m_UseAreaFilter As Boolean
	''' <summary>
	''' Gets or Sets UseAreaFilter
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	<Category("Filters")>
	Public Property UseAreaFilter() As Boolean
		Get
			Return Me.m_UseAreaFilter
		End Get
		Set(value As Boolean)
			' Only the UseAreaFilter notification follows a change; nothing else in this class is
			' refreshed or recalculated here.
			If ChangePropertyValue(Me.m_UseAreaFilter, value, "") Then
				Me.RaisePropertyChanged("UseAreaFilter")


			End If

		End Set
	End Property

	''' <summary>
	''' Backing field for LedgerCodeLK, hidden while this instance is a dependency view model.
	''' </summary>
	Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
	<Category("List/Read Only Collections")>
	Public Property LedgerCodeLK() As List(Of LKLedgerCodeViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_LedgerCodeLK
			Else
				' Dependent instances read the parent's full ledger code list under the key
				' "LedgerCodeLK".
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKLedgerCodeViewModel))("LedgerCodeLK")
			End If
		End Get
		Set(value As List(Of LKLedgerCodeViewModel))
			m_LedgerCodeLK = value

		End Set
	End Property

	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
		Get
			' Same null guard and local filtering as AvailableAcademicYearLK, using the category
			' key "LedgerCode".
			If Me.LedgerCodeLK Is Nothing Then Return Nothing
			Return Me.FilterLookup(Of LKLedgerCodeViewModel)("LedgerCode", Me.LedgerCodeLK)

		End Get
	End Property

	''' <summary>
	''' Backing field for ActivityRateLK.
	''' </summary>
	Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
	<Category("List/Read Only Collections")>
	Public Property ActivityRateLK() As List(Of LKActivityRateViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_ActivityRateLK
			Else
				' Dependent instances take the parent's full activity rate list by its property
				' name.
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKActivityRateViewModel))("ActivityRateLK")
			End If
		End Get
		Set(value As List(Of LKActivityRateViewModel))
			m_ActivityRateLK = value
		End Set
	End Property
	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableActivityRateLK() As List(Of LKActivityRateViewModel)
		Get
			' A missing rate list yields Nothing; otherwise the rates are narrowed under the key
			' "ActivityRate", locally even in dependency mode.
			If Me.ActivityRateLK Is Nothing Then Return Nothing
			Return Me.FilterLookup(Of LKActivityRateViewModel)("ActivityRate", Me.ActivityRateLK)
		End Get
	End Property

	''' <summary>
	''' Backing field for VATCodeLK.
	''' </summary>
	Private m_VATCodeLK As List(Of LKVATCodeViewModel)
	<Category("List/Read Only Collections")>
	Public Property VATCodeLK() As List(Of LKVATCodeViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_VATCodeLK
			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
			End If
		End Get
		Set(value As List(Of LKVATCodeViewModel))
			m_VATCodeLK = value
		End Set
	End Property

	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
		Get
			' Returns Nothing when no VAT code list is available from either this instance or the
			' parent; otherwise the list is filtered under "VATCode".
			If Me.VATCodeLK Is Nothing Then Return Nothing
			Return Me.FilterLookup(Of LKVATCodeViewModel)("VATCode", Me.VATCodeLK)
		End Get
	End Property

	''' <summary>
	''' Backing field for UserLK.
	''' </summary>
	Private m_UserLK As List(Of LKUserViewModel)
	<Category("List/Read Only Collections")>
	Public Property UserLK() As List(Of LKUserViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_UserLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKUserViewModel))("UserLK")
			End If
		End Get
		Set(value As List(Of LKUserViewModel))
			m_UserLK = value
		End Set
	End Property

	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableUserLK() As List(Of LKUserViewModel)
		Get
			' The user list follows the same pattern: null guard, then FilterLookup with key
			' "User" on whichever full list the UserLK getter supplies.
			If Me.UserLK Is Nothing Then Return Nothing
			Return Me.FilterLookup(Of LKUserViewModel)("User", Me.UserLK)
		End Get
	End Property


	''' <summary>
	''' Backing field for LeaveReasonLK.
	''' </summary>
	Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
	<Category("List/Read Only Collections")>
	Public Property LeaveReasonLK() As List(Of LKLeaveReasonViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_LeaveReasonLK
			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKLeaveReasonViewModel))("LeaveReasonLK")
			End If
		End Get
		Set(value As List(Of LKLeaveReasonViewModel))
			Me.m_LeaveReasonLK = value
		End Set
	End Property

	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableLeaveReasonLK() As List(Of LKLeaveReasonViewModel)
		Get
			' From this property on, the Available lists branch on IsDependancyViewModel
			' themselves: standalone instances filter their own field-backed list, while dependent
			' instances return the parent's already filtered list and run no FilterLookup of their
			' own.
			If Not (Me.IsDependancyViewModel) Then
				' In the standalone branch LeaveReasonLK reads the local field, since
				' IsDependancyViewModel is False here.
				Return Me.FilterLookup(Of LKLeaveReasonViewModel)("LeaveReason", Me.LeaveReasonLK)

			Else
				' The parent is asked for its Available list, so the filtering rules and settings
				' of the parent decide which leave reasons a dependent instance offers.
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKLeaveReasonViewModel))("AvailableLeaveReasonLK")
			End If

		End Get
	End Property


	''' <summary>
	''' Backing field for ActivityLK.
	''' </summary>
	Private m_ActivityLK As List(Of LKActivityViewModel)
	Public Property ActivityLK() As List(Of LKActivityViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_ActivityLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKActivityViewModel))("ActivityLK")
			End If
		End Get
		Set(value As List(Of LKActivityViewModel))
			Me.m_ActivityLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableActivityLK() As List(Of LKActivityViewModel)
		Get
			' Standalone instances narrow their own activity list under the key "Activity".
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKActivityViewModel)("Activity", Me.ActivityLK)

			Else
				' Dependent instances show exactly the activities the parent's AvailableActivityLK
				' returns.
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKActivityViewModel))("AvailableActivityLK")
			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for SubsidyLK.
	''' </summary>
	Private m_SubsidyLK As List(Of LKSubsidyViewModel)
	Public Property SubsidyLK() As List(Of LKSubsidyViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_SubsidyLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKSubsidyViewModel))("SubsidyLK")
			End If
		End Get
		Set(value As List(Of LKSubsidyViewModel))
			Me.m_SubsidyLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableSubsidyLK() As List(Of LKSubsidyViewModel)
		Get
			' Subsidies follow the branch rule above, with key "Subsidy" locally and
			' "AvailableSubsidyLK" from the parent.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKSubsidyViewModel)("Subsidy", Me.SubsidyLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKSubsidyViewModel))("AvailableSubsidyLK")
			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for DiscountCodeLK.
	''' </summary>
	Private m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
	Public Property DiscountCodeLK() As List(Of LKDiscountCodeViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_DiscountCodeLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKDiscountCodeViewModel))("DiscountCodeLK")
			End If
		End Get
		Set(value As List(Of LKDiscountCodeViewModel))
			Me.m_DiscountCodeLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableDiscountCodeLK() As List(Of LKDiscountCodeViewModel)
		Get
			' Discount codes: key "DiscountCode" when standalone, the parent's
			' "AvailableDiscountCodeLK" when dependent.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKDiscountCodeViewModel)("DiscountCode", Me.DiscountCodeLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKDiscountCodeViewModel))("AvailableDiscountCodeLK")
			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for BursaryLK.
	''' </summary>
	Private m_BursaryLK As List(Of LKBursaryViewModel)
	Public Property BursaryLK() As List(Of LKBursaryViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_BursaryLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
			End If
		End Get
		Set(value As List(Of LKBursaryViewModel))
			Me.m_BursaryLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableBursaryLK() As List(Of LKBursaryViewModel)
		Get
			' Bursaries: filtered locally under "Bursary", or taken already filtered from the
			' parent.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKBursaryViewModel)("Bursary", Me.BursaryLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
			End If

		End Get
	End Property


	''' <summary>
	''' Backing field for InterestSourceLK.
	''' </summary>
	Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
	Public Property InterestSourceLK() As List(Of LKInterestSourceViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_InterestSourceLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKInterestSourceViewModel))("InterestSourceLK")
			End If
		End Get
		Set(value As List(Of LKInterestSourceViewModel))
			Me.m_InterestSourceLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableInterestSourceLK() As List(Of LKInterestSourceViewModel)
		Get
			' Interest sources: key "InterestSource" locally, "AvailableInterestSourceLK" from the
			' parent.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKInterestSourceViewModel)("InterestSource", Me.InterestSourceLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKInterestSourceViewModel))("AvailableInterestSourceLK")

			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for TortenixFormLK.
	''' </summary>
	Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
	Public Property TortenixFormLK() As List(Of LKTortenixFormViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_TortenixFormLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
			End If
		End Get
		Set(value As List(Of LKTortenixFormViewModel))
			Me.m_TortenixFormLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableTortenixFormLK() As List(Of LKTortenixFormViewModel)
		Get
			' Forms: filtered locally under "TortenixForm" when standalone.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", Me.TortenixFormLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")

			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for ServiceTypeLK.
	''' </summary>
	Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
	Public Property ServiceTypeLK() As List(Of LKServiceTypeViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_ServiceTypeLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
			End If
		End Get
		Set(value As List(Of LKServiceTypeViewModel))
			Me.m_ServiceTypeLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableServiceTypeLK() As List(Of LKServiceTypeViewModel)
		Get
			' Service types: key "ServiceType" locally, the parent's filtered list when dependent.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKServiceTypeViewModel)("ServiceType", Me.ServiceTypeLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")

			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for ResourceGroupLK.
	''' </summary>
	Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
	Public Property ResourceGroupLK() As List(Of LKResourceGroupViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_ResourceGroupLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKResourceGroupViewModel))("ResourceGroupLK")
			End If
		End Get
		Set(value As List(Of LKResourceGroupViewModel))
			Me.m_ResourceGroupLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableResourceGroupLK() As List(Of LKResourceGroupViewModel)
		Get
			' Resource groups: key "ResourceGroup" locally.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", Me.ResourceGroupLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKResourceGroupViewModel))("AvailableResourceGroupLK")

			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for ResourceTypeLK.
	''' </summary>
	Private m_ResourceTypeLK As List(Of LKResourceTypeViewModel)
	Public Property ResourceTypeLK() As List(Of LKResourceTypeViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_ResourceTypeLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKResourceTypeViewModel))("ResourceTypeLK")
			End If
		End Get
		Set(value As List(Of LKResourceTypeViewModel))
			Me.m_ResourceTypeLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableResourceTypeLK() As List(Of LKResourceTypeViewModel)
		Get
			' Resource types: key "ResourceType" locally, "AvailableResourceTypeLK" from the
			' parent.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKResourceTypeViewModel)("ResourceType", Me.ResourceTypeLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKResourceTypeViewModel))("AvailableResourceTypeLK")

			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for RemissionLK.
	''' </summary>
	Private m_RemissionLK As List(Of LKRemissionViewModel)
	Public Property RemissionLK() As List(Of LKRemissionViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_RemissionLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKRemissionViewModel))("RemissionLK")
			End If
		End Get
		Set(value As List(Of LKRemissionViewModel))
			Me.m_RemissionLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableRemissionLK() As List(Of LKRemissionViewModel)
		Get
			' Remissions: key "Remission" locally.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKRemissionViewModel)("Remission", Me.RemissionLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKRemissionViewModel))("AvailableRemissionLK")

			End If

		End Get
	End Property


	''' <summary>
	''' Backing field for ExamBoardCentreLK.
	''' </summary>
	Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
	Public Property ExamBoardCentreLK() As List(Of LKExamBoardCentreViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_ExamBoardCentreLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamBoardCentreViewModel))("ExamBoardCentreLK")
			End If
		End Get
		Set(value As List(Of LKExamBoardCentreViewModel))
			Me.m_ExamBoardCentreLK = value
		End Set
	End Property

	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableExamBoardCentreLKLK() As List(Of LKExamBoardCentreViewModel)
		Get
			' Exam board centres: key "ExamBoardCentre" when standalone.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKExamBoardCentreViewModel)("ExamBoardCentre", Me.ExamBoardCentreLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamBoardCentreViewModel))("AvailableExamBoardCentreLK")

			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for SubjectLK.
	''' </summary>
	Private m_SubjectLK As List(Of LKSubjectViewModel)
	Public Property SubjectLK() As List(Of LKSubjectViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_SubjectLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
			End If
		End Get
		Set(value As List(Of LKSubjectViewModel))
			Me.m_SubjectLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
		Get
			' Subjects: key "Subject" locally, the parent's "AvailableSubjectLK" when dependent.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKSubjectViewModel)("Subject", Me.SubjectLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")

			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for ExamBoardGradeLK.
	''' </summary>
	Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
	Public Property ExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_ExamBoardGradeLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
			End If
		End Get
		Set(value As List(Of LKExamBoardGradeViewModel))
			Me.m_ExamBoardGradeLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
		Get
			' Exam board grades: key "ExamBoardGrade" locally.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", Me.ExamBoardGradeLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")

			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for ProspectusItemLK.
	''' </summary>
	Private m_ProspectusItemLK As List(Of LKProspectusItemViewModel)
	Public Property ProspectusItemLK() As List(Of LKProspectusItemViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_ProspectusItemLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKProspectusItemViewModel))("ProspectusItemLK")
			End If
		End Get
		Set(value As List(Of LKProspectusItemViewModel))
			Me.m_ProspectusItemLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableProspectusItemLK() As List(Of LKProspectusItemViewModel)
		Get
			' Prospectus items: key "ProspectusItem" locally.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKProspectusItemViewModel)("ProspectusItem", Me.ProspectusItemLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKProspectusItemViewModel))("AvailableProspectusItemLK")

			End If

		End Get
	End Property


	''' <summary>
	''' Backing field for GenreLK.
	''' </summary>
	Private m_GenreLK As List(Of LKGenreViewModel)
	Public Property GenreLK() As List(Of LKGenreViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_GenreLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKGenreViewModel))("GenreLK")
			End If
		End Get
		Set(value As List(Of LKGenreViewModel))
			Me.m_GenreLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableGenreLK() As List(Of LKGenreViewModel)
		Get
			' Genres: key "Genre" locally, "AvailableGenreLK" from the parent.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKGenreViewModel)("Genre", Me.GenreLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKGenreViewModel))("AvailableGenreLK")

			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for ExamBoardLK.
	''' </summary>
	Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
	Public Property ExamBoardLK() As List(Of LKExamBoardViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_ExamBoardLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamBoardViewModel))("ExamBoardLK")
			End If
		End Get
		Set(value As List(Of LKExamBoardViewModel))
			Me.m_ExamBoardLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableExamBoardLK() As List(Of LKExamBoardViewModel)
		Get
			' Exam boards: key "ExamBoard" locally.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKExamBoardViewModel)("ExamBoard", Me.ExamBoardLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK")

			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for LearningDurationLK.
	''' </summary>
	Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)
	Public Property LearningDurationLK() As List(Of LKLearningDurationViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_LearningDurationLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKLearningDurationViewModel))("LearningDurationLK")
			End If
		End Get
		Set(value As List(Of LKLearningDurationViewModel))
			Me.m_LearningDurationLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableLearningDurationLK() As List(Of LKLearningDurationViewModel)
		Get
			' The key here is passed with a space, "Learning Duration", exactly as written.
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKLearningDurationViewModel)("Learning Duration", Me.LearningDurationLK)

			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKLearningDurationViewModel))("AvailableLearningDurationLK")

			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for GroupLK.
	''' </summary>
	Private m_GroupLK As List(Of LKGroupViewModel)
	Public Property GroupLK() As List(Of LKGroupViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_GroupLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKGroupViewModel))("GroupLK")
			End If
		End Get
		Set(value As List(Of LKGroupViewModel))
			Me.m_GroupLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableGroupLK() As List(Of LKGroupViewModel)
		Get
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKGroupViewModel)("Learning Duration", Me.GroupLK)
			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKGroupViewModel))("AvailableGroupLK")


			End If

		End Get
	End Property

	''' <summary>
	''' Backing field for ExamSessionLK.
	''' </summary>
	Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
	Public Property ExamSessionLK() As List(Of LKExamSessionViewModel)
		Get
			If Not Me.IsDependancyViewModel Then
				Return Me.m_ExamSessionLK
			Else

				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamSessionViewModel))("ExamSessionLK")
			End If
		End Get
		Set(value As List(Of LKExamSessionViewModel))
			Me.m_ExamSessionLK = value
		End Set
	End Property


	<Category("List/Read Only Collections")>
	Public ReadOnly Property AvailableExamSessionLK() As List(Of LKExamSessionViewModel)
		Get
			If Not (Me.IsDependancyViewModel) Then
				Return Me.FilterLookup(Of LKExamSessionViewModel)("Learning Duration", Me.ExamSessionLK)
			Else
				Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamSessionViewModel))("AvailableExamSessionLK")


			End If

		End Get
	End Property

	Private m_AuditionLK As List(Of LKAuditionViewModel)
	Private m_TeacherLK As List(Of LKTeacherViewModel)
	Private m_EventLK As List(Of LKEventViewModel)
	Private m_CentreLK As List(Of LKCentreViewModel)
	Private m_StudyLK As List(Of LKStudyViewModel)
	Private m_GenderLK As List(Of LKGenderViewModel)


#End Region

#End Region





#Region "AvailableViewModel == true Logic"

	Private m_AcademicYear_IsChecked As Boolean

#End Region

    ''' <summary>
    ''' Auto-implemented, so it holds only the delegate that callers assign; it stays Nothing until
    ''' set, and invoking it while Nothing throws NullReferenceException.
    ''' </summary>
    Public Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction

#Region "PupilActivityViewMode by the Activity ServiceType Category, (allows different filters and column & Form displays)"


#End Region

#Region "Properities that determine which tab page is active"

#End Region


	Private m_AllowAddPupil As Boolean

	Private m_AlwaysLoadDebtor As Boolean



#Region "Activity Date Sync Logic: Makes sure that a changed date in the Activty View filter by Date can be applied to all newly loaded records"


#End Region

#Region "View Only Filter Collections to FILTER CONTROLS (just for view conrols filters, not used by data model proces"

	''' <summary>
	''' Dim at class level declares a Private field, the same as the Private declarations above.
	''' </summary>
	Dim m_StudyItemViewModelCollection As StudyItemViewModelCollection

	Dim m_LKStudyViewModelCollection As LKStudyViewModelCollection

	Dim m_LKGroupViewModelCollection As LKGroupViewModelCollection

	Dim m_LKAuditionViewModelCollection As LKAuditionViewModelCollection

#Region "Pupil Activities filterd by Centre Audtion"

	''' <summary>
	''' Shadows hides any inherited member of this name, so code typed as this class reaches this
	''' version. The getter always forwards to the root's collection, and the setter discards
	''' whatever is assigned.
	''' </summary>
	Shadows Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
		Get
			' When RootViewModel is Nothing, the ?. operator yields a Nothing Type, and
			' IsAssignableFrom(Nothing) returns False, so a missing root takes the error branch
			' instead of throwing.
			If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType) Then
				Return DirectCast(Me.RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection
			Else
				' Error path: the message is shown and Nothing is returned, so callers of this
				' property must handle Nothing.
				Call DisplayErrorMessage("Ref to DLInvoiceViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityManagerViewModel", True)
				Return Nothing
			End If
		End Get
		Set(value As ContactLedgerViewModelCollection)

		End Set
	End Property

	''' <summary>
	''' Satisfies IActivityClientViewModel by forwarding to the diary collection on the root, with
	''' the same type check and error fallback.
	''' </summary>
	ReadOnly Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityClientViewModel.DiaryViewModelCollection
		Get
			If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType) Then
				Return DirectCast(Me.RootViewModel, IActivityServiceViewModel).DiaryViewModelCollection
			Else
				Call DisplayErrorMessage("Ref to DiaryViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityManagerViewModel", True)
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Forwards to the root's contact activity collection; without a matching root it shows an
	''' error message and returns Nothing.
	''' </summary>
	ReadOnly Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityClientViewModel.ContactActivityViewModelCollection
		Get
			If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType) Then
				Return DirectCast(Me.RootViewModel, IActivityServiceViewModel).ContactActivityViewModelCollection
			Else
				Call DisplayErrorMessage("Ref to ContactActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityManagerViewModel", True)
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Not bindable; the plan collection is shared from the root rather than owned by this
	''' instance.
	''' </summary>
	<Bindable(False)> Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
		Get
			If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType) Then
				Return DirectCast(Me.RootViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection
			Else
				Call DisplayErrorMessage("Ref to ActivityPlanViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
				Return Nothing
			End If

		End Get
	End Property
	''' <summary>
	''' Returns this instance, so code that reads the sibling collections by property name also
	''' finds this collection under its own name.
	''' </summary>
	<Bindable(False)> Public ReadOnly Property PupilActivityViewModelCollection() As PupilActivityViewModelCollection
		Get
			Return Me
		End Get
	End Property

	''' <summary>
	''' Forwards to the root's resource assignment collection, falling back to an error message and
	''' Nothing.
	''' </summary>
	<Bindable(False)> Public ReadOnly Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
		Get
			If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType) Then
				Return DirectCast(Me.RootViewModel, IActivityServiceViewModel).ResourceAssignmentViewModelCollection
			Else
				Call DisplayErrorMessage("Ref to ResourceAssignmentViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
				Return Nothing
			End If

		End Get
	End Property



#End Region

#End Region

#Region "Root View Model Collections (based on current selected parent IClientViewModel)"

	''' <summary>
	''' Gets whether the parent view is on the Child view, but not necessarily showing a calender view.
	''' This is normally used to get and change view modes (bookings on both lessons themselves and related child lessons), 
	''' adding or removing child activities, and viewing of resource allocation.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	ReadOnly Property IsParentOnScheduleView As Boolean Implements IActivityClientViewModel.IsParentOnScheduleView
		Get
			' Reads the root's IsChildOnScheduleView and falls back to False, after the error
			' message, when the root does not implement IActivityServiceViewModel.
			If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType) Then
				Return DirectCast(Me.RootViewModel, IActivityServiceViewModel).IsChildOnScheduleView
			Else
				Call DisplayErrorMessage("Ref to IsOnScheduleView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
				Return False
			End If
		End Get
	End Property

	''' <summary>
	''' Gets whether the parent view is on the Child view, but not necessarily showing a calender view.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks>Notes: PupilActivityViewModelCollection is the only child collection that is used in both Activity View ands Diary View, 
	''' so thi reference to the child view is neccessary when determineing whether the parent is on Diary of not
	''' We do not use IsChildOnScheduleView for this call,as that is only not false when the parent is actually in the Planner. Planner mode hmainly deals with
	''' lesson scheduling (main or related child lessons).
	''' </remarks>
	ReadOnly Property IsParentOnDiaryView As Boolean Implements IActivityClientViewModel.IsParentOnDiaryView
		Get
			' Reads the root's IsChildOnDiaryView and, like IsParentOnScheduleView, shows an error
			' message and falls back to False when the root is missing or of another type.
			If GetType(IActivityServiceViewModel).IsAssignableFrom(Me.RootViewModel?.GetType) Then
				Return DirectCast(Me.RootViewModel, IActivityServiceViewModel).IsChildOnDiaryView
			Else
				Call DisplayErrorMessage("Ref to IsOnDiaryView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
				Return False
			End If

		End Get
	End Property


	''' <summary>
	''' Always false in in the Activity Grid view, as oipposed to the Planner (Activity Editor) View
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	ReadOnly Property IsOnScheduleView As Boolean Implements IActivityClientViewModel.IsOnScheduleView
		Get
			' A constant, not read from the root: this instance itself never reports schedule
			' mode, while IsParentOnScheduleView reports the root's mode.
			Return False
		End Get
	End Property

	''' <summary>
	''' Shoyumld always be false, as this is the grid view for Activities and not the Disry
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	ReadOnly Property IsOnDiaryView As Boolean Implements IActivityClientViewModel.IsOnDiaryView
		Get
			' Likewise constant False for this instance, unlike IsParentOnDiaryView, which asks
			' the root.
			Return False
		End Get
	End Property


#End Region

#Region "Primary Selected Item of the Primary PupilActivity"

#End Region

	Private m_OnPupilActivityListTab As Boolean

	Private m_ShowRegister As Boolean


	Private m_ShowFinanceInGrid As Boolean
	Private m_ShowVenueInGrid As Boolean




#Region "PupilActivityView ComboBox Filter Controls"

#Region "-> Optional child list Control Display"

	Private m_ShowPupil As Boolean
	Private m_ShowTeacher As Boolean


#End Region

#End Region

#Region "Activity Grid Export and DAta Table Export"

	Private m_DataGridUID As String

	Private m_CurrentExportRecord As Integer


	''' <summary>
	''' An ObservableCollection raises CollectionChanged on every add or remove, so bound views
	''' track the extract tables without an explicit refresh.
	''' </summary>
	Private m_ExtractTables As ObjectModel.ObservableCollection(Of ExtractTable)


#End Region

#Region "Common Data Fields (defined here due to the IActivityClientViewModel)"

	Private m_CommonTaskViewModel As TaskViewModel

#End Region

End Class
