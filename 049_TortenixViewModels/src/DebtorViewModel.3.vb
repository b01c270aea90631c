' Extends the debtor record-card view model with what a debtor screen binds to: child collections
' for invoices, pupil activities and a financial summary, a display name, a filtered consent list,
' localized labels and formatted summary figures. UserCodeCheckVisibility decides field visibility
' from whether the contact is an individual, the create-new state and two IsChecked flags.
' PropertyModified re-raises the matching "_Visible" notifications when those inputs change, so
' bound views query the rules again. Toolbar items come from FinanceManager, and ShowToolBarTool
' filters them by view mode, selected tab and the current ledger or activity collection. GetItem
' stores the ID before delegating to the base fetch overload.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.BaseActions
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels

Partial Public Class DebtorViewModel

	Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.DebtorModel)

	Implements IContactTypeViewModel

	Public Property DLInvoiceViewModelCollection As DLInvoiceViewModelCollection
		Get
			Return m_DLInvoiceViewModelCollection
		End Get
		Set
			' PropertyChanged is raised only when ChangePropertyValue reports that the backing
			' field changed, so assigning the same collection again is silent; the other
			' collection setters here follow the same pattern.
			If ChangePropertyValue(m_DLInvoiceViewModelCollection, Value) Then RaisePropertyChanged()
		End Set
	End Property

	Public ReadOnly Property FullName As String
		Get
			' For individuals the name is combined from title, first and last names, with no
			' middle name passed; otherwise the single ContactName is returned as is.
			If ContactViewModel.Individual Then
				Return CoreFunctions.CombineNames(ContactViewModel.Title, ContactViewModel.FirstName, ContactViewModel.LastName)
			Else
				Return ContactViewModel.ContactName
			End If
		End Get
	End Property

	Public ReadOnly Property ContactConsentViewModelList As List(Of ContactConsentViewModel)
		Get
			' Returns Nothing rather than an empty list when the consent collection is absent, and
			' callers such as ConsentDetails_Visible must allow for that.
			If ContactViewModel.ContactConsentViewModelCollection Is Nothing Then Return Nothing
			' A new list is built on every read, leaving out consent questions whose
			' ConsentQuestion_ContactCategory equals 512.
			Return ContactViewModel.ContactConsentViewModelCollection.vmlist _
				.Where(Function(x As ContactConsentViewModel) x.ConsentQuestion_ContactCategory <> 512).ToList()
		End Get
	End Property

	Public ReadOnly Property ConsentDetails_Visible As Boolean
		Get
			' Each mention of ContactConsentViewModelList reruns the filter, so this check builds
			' the list twice; the result is True only when at least one consent survives the
			' filter.
			If ContactConsentViewModelList IsNot Nothing AndAlso ContactConsentViewModelList.Count > 0 Then
				Return True
			End If
			Return False
		End Get
	End Property

	Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
		Get
			Return m_PupilActivityViewModelCollection
		End Get
		Set(value As PupilActivityViewModelCollection)
			If ChangePropertyValue(m_PupilActivityViewModelCollection, value) Then RaisePropertyChanged()
		End Set
	End Property

#Region "Labels"
	''' <summary>
	''' Each label looks its text up by key through Language.GetLanguageString, passing the English
	''' text as the second argument alongside the key.
	''' </summary>
	Public ReadOnly Property Name_Label As String
		Get
			Return Language.GetLanguageString("Name_Label", "Name")
		End Get
	End Property

	Public ReadOnly Property Disabilities_Label As String
		Get
			Return Language.GetLanguageString("Disabilities_Label", "Disabilities")
		End Get
	End Property

	Public ReadOnly Property ContactF_label As String
		Get
			Return Language.GetLanguageString("ContactF_Label", "Female")
		End Get
	End Property
	Public ReadOnly Property ContactM_label As String
		Get
			Return Language.GetLanguageString("ContactM_Label", "Male")
		End Get
	End Property
	Public ReadOnly Property ContactRNS_label As String
		Get
			Return Language.GetLanguageString("ContactRNS_label", "Rather Not Say")
		End Get
	End Property
	Public ReadOnly Property ContactT_label As String
		Get
			Return Language.GetLanguageString("ContactT_Label", "Transgender")
		End Get
	End Property

	Public ReadOnly Property Gender_Label As String
		Get
			Return Language.GetLanguageString("Gender_Label", "Gender")
		End Get
	End Property

	Public ReadOnly Property Nationality_Label As String
		Get
			Return Language.GetLanguageString("Nationality_Label", "Nationality")
		End Get
	End Property

	Public ReadOnly Property BeenInCareN_Label As String
		Get
			Return Language.GetLanguageString("BeenInCareN_Label", "No")
		End Get
	End Property

	Public ReadOnly Property BeenInCareP_Label As String
		Get
			Return Language.GetLanguageString("BeenInCareP_Label", "Prefer not to say")
		End Get
	End Property
	Public ReadOnly Property BeenInCareY_Label As String
		Get
			Return Language.GetLanguageString("BeenInCareY_Label", "Yes")
		End Get
	End Property

	Public ReadOnly Property PaymentDate_Label As String
		Get
			' The lookup key here differs from the property name, so translations for this label
			' are stored under PaymentDue_Label.
			Return Language.GetLanguageString("PaymentDue_Label", "Last Payment Date")
		End Get
	End Property

	Public ReadOnly Property SummaryText_Label As String
		Get
			Return Language.GetLanguageString("SummaryText_Label", "This area will contain some summary area regarding tuition at the school")
		End Get
	End Property
	Public ReadOnly Property Outstanding_Label As String
		Get
			Return Language.GetLanguageString("Outstanding_Label", "Outstanding")
		End Get
	End Property
	Public ReadOnly Property Scheduled_Label As String
		Get
			Return Language.GetLanguageString("Scheduled_Label", "Scheduled")
		End Get
	End Property
	Public ReadOnly Property LastPayment_Label As String
		Get
			Return Language.GetLanguageString("LastPayment_Label", "Last Payment Status")
		End Get
	End Property

	Public ReadOnly Property InvoiceDate_Label As String
		Get
			Return Language.GetLanguageString("InvoiceDate_Label", "Last Invoice Date")
		End Get
	End Property

#End Region

    Public ReadOnly Property Prefer As Object

    Public Property Debtor_SelectFinancialSummaryViewModelCollection As Debtor_SelectFinancialSummaryViewModelCollection
        Get
            Return m_Debtor_SelectFinancialSummaryViewModelCollection
        End Get
        Set(value As Debtor_SelectFinancialSummaryViewModelCollection)
            If ChangePropertyValue(m_Debtor_SelectFinancialSummaryViewModelCollection, value) Then RaisePropertyChanged()
        End Set
    End Property

    Public ReadOnly Property DebtorBalance_Formatted As String
        Get
            ' All the formatted summary properties return an empty string when the summary
            ' collection or its current row is missing, so a binding shows a blank instead of
            ' failing on Nothing.
            If Debtor_SelectFinancialSummaryViewModelCollection Is Nothing OrElse Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel Is Nothing Then Return ""
            ' "{0:c}" formats the balance as currency in the current culture, so under en-GB
            ' 1234.5 becomes "£1,234.50".
            Return String.Format("{0:c}", Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel.DebtorBalance)
        End Get
    End Property
    Public ReadOnly Property ScheduledPayments_Formatted As String
        Get
            If Debtor_SelectFinancialSummaryViewModelCollection Is Nothing OrElse Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel Is Nothing Then Return ""
            Return String.Format("{0:c}", Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel.ScheduledPayments)
        End Get
    End Property
    Public ReadOnly Property LastCardPaymentStatus_Formatted As String
        Get
            If Debtor_SelectFinancialSummaryViewModelCollection Is Nothing OrElse Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel Is Nothing Then Return ""
            Return String.Format("{0:c}", Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel.LastCardPaymentStatus_Formatted)
        End Get
    End Property
    Public ReadOnly Property LastPayment_Formatted As String
        Get
            If Debtor_SelectFinancialSummaryViewModelCollection Is Nothing OrElse Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel Is Nothing Then Return ""
            ' "dd-MMM-yy" gives a two-digit day, an abbreviated month name and a two-digit year,
            ' separated by hyphens.
            Return String.Format("{0:dd-MMM-yy}", Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel.LastPayment)
        End Get
    End Property

    Public ReadOnly Property LastInvoice_Formatted As String
        Get
            If Debtor_SelectFinancialSummaryViewModelCollection Is Nothing OrElse Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel Is Nothing Then Return ""
            Return String.Format("{0:dd-MMM-yy}", Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel.LastInvoice)
        End Get
    End Property

    ''' <summary>
    ''' Any property not listed falls through to True, so fields are visible by default and only the
    ''' names below are ever hidden.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
		Select Case PropertyName
			' ContactName, WebSiteURL, FaxNo and BusinessType show only for non-individuals, while
			' the personal name parts and NationalityCode show only for individuals.
			Case "ContactName" : Return If(ContactViewModel.Individual, TortenixCoreEnums.CheckVisibilityEnum.False, TortenixCoreEnums.CheckVisibilityEnum.True)
			Case "FirstName" : Return If(ContactViewModel.Individual, TortenixCoreEnums.CheckVisibilityEnum.True, TortenixCoreEnums.CheckVisibilityEnum.False)
			Case "Title", "LastName", "Middle", "NationalityCode" : Return If(ContactViewModel.Individual, TortenixCoreEnums.CheckVisibilityEnum.True, TortenixCoreEnums.CheckVisibilityEnum.False)
			Case "WebSiteURL", "FaxNo", "BusinessType" : Return If(ContactViewModel.Individual, TortenixCoreEnums.CheckVisibilityEnum.False, TortenixCoreEnums.CheckVisibilityEnum.True)
			' The Individual selector is shown only while a new record is being created and its
			' object state is still Created; after that the contact type cannot be changed from
			' the form.
			Case "Individual" : Return If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.CreateNew AndAlso Me.ObjectState = ObjectStateEnum.Created, TortenixCoreEnums.CheckVisibilityEnum.True, TortenixCoreEnums.CheckVisibilityEnum.False)
            Case "DebtAllowanceNotes" : Return If(DebtAllowanceDate_IsChecked = False, TortenixCoreEnums.CheckVisibilityEnum.False, TortenixCoreEnums.CheckVisibilityEnum.True)
			Case "GiftAidAgreementDate" : Return If(ContactViewModel.Individual = False, TortenixCoreEnums.CheckVisibilityEnum.False, TortenixCoreEnums.CheckVisibilityEnum.True)
			' The direct debit bank fields appear only while DDStartDate_IsChecked is set, just as
			' DebtAllowanceNotes depends on DebtAllowanceDate_IsChecked.
			Case "DDSortCode", "DDAccountNo", "DDAccountName", "DDAmount", "DDRef" : Return If(DDStartDate_IsChecked = False, TortenixCoreEnums.CheckVisibilityEnum.False, TortenixCoreEnums.CheckVisibilityEnum.True)

		End Select
		Return TortenixCoreEnums.CheckVisibilityEnum.True
	End Function

	''' <summary>
	''' Returns True after writing a hard-coded English label into FormattedValue, or False to keep
	''' the default label; these texts do not go through Language.
	''' </summary>
	Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
		Select Case PropertyName
			Case "DDSortCode" : FormattedValue = "Sort Code" : Return True
			Case "DDAccountNo" : FormattedValue = "Account No" : Return True
			Case "DDAccountName" : FormattedValue = "Account Name" : Return True
			Case "DDAmount" : FormattedValue = "Monthly Amount" : Return True
			Case "DDRef" : FormattedValue = "Direct Debit Ref" : Return True
			Case "NationalityCode" : FormattedValue = "Nationality" : Return True
			Case "CountryCode" : FormattedValue = "Country" : Return True
		End Select
		Return False
	End Function

	Public Overrides Function GetTabVisible(parameter As Object) As Boolean
		Select Case parameter
			' The Ledger tab is shown only in ViewRecord mode; every other tab is always visible.
			Case "Ledger" : If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then Return True Else Return False
		End Select
		Return True
	End Function

	Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
		' The base method runs first, so modification tracking is updated before the dependent
		' visibility notifications go out.
		MyBase.PropertyModified(PropertyName, OldValue, SetModified)
		Select Case PropertyName
			Case "Individual"
				' These names match every field whose rule in UserCodeCheckVisibility depends on
				' Individual; a new Individual-dependent rule needs a matching notification here,
				' or the view will not refresh it.
				RaisePropertyChanged("ContactName_Visible")
				RaisePropertyChanged("Title_Visible")
				RaisePropertyChanged("FirstName_Visible")
				RaisePropertyChanged("Middle_Visible")
				RaisePropertyChanged("LastName_Visible")
				RaisePropertyChanged("NationalityCode_Visible")

				RaisePropertyChanged("WebSiteURL_Visible")
				RaisePropertyChanged("BusinessType_Visible")
				RaisePropertyChanged("FaxNo_Visible")
				RaisePropertyChanged("GiftAidAgreementDate_Visible")
			Case "DebtAllowanceDate_IsChecked"
				' Unchecking the allowance clears the notes, so the hidden field does not keep old
				' text.
				If DebtAllowanceDate_IsChecked = False Then DebtAllowanceNotes = ""
				RaisePropertyChanged("DebtAllowanceNotes_Visible")
			' Toggling the direct debit flag only refreshes visibility; unlike the allowance
			' notes, hidden bank values are left as they were.
			Case "DDStartDate_IsChecked" : RaisePropertyChanged("DDSortCode_Visible") : RaisePropertyChanged("DDAccountNo_Visible") : RaisePropertyChanged("DDAccountName_Visible") : RaisePropertyChanged("DDAmount_Visible") : RaisePropertyChanged("DDRef_Visible")
		End Select
	End Sub

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        Dim ToolBarItems As ObservableCollection(Of ToolBarItem)
        ' ShowToolBarTool is passed as the callback, so the items FinanceManager defines are later
        ' shown or hidden by this class's rules.
        ToolBarItems = FinanceManager.DefineMenuToolBar(AddressOf Me.ShowToolBarTool)
        Me.ToolBarItems.Append(ToolBarItems)
        Return Me.ToolBarItems
    End Function

	Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
		Dim ShowTool As Boolean? = False
		Select Case ToolBarItemKey
			' Edit and Add are always hidden on this card, whatever the base class would decide.
			Case "EditRecord", "AddRecord"
				Return False

			Case Else
				' A non-Nothing answer from the base class is returned unchanged; only a Nothing
				' answer hands the decision to the rules below.
				ShowTool = MyBase.ShowToolBarTool(ToolBarItemKey)
				If ShowTool Is Nothing Then
					Select Case ToolBarItemKey
						Case "Withdrawal"

							' In CreateNew mode every tool the base leaves undecided is hidden,
							' because the record does not exist yet.
							If ViewMode = TortenixCoreEnums.ViewModeEnum.CreateNew Then
								Return False
							Else
								ShowTool = False
								' Withdrawal stays False unless the Activity tab is selected with
								' a current activity whose category and status match below.
								Select Case SelectedTabIndex
									Case TabIndexEnum.TabActivity
										If PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing Then
											Select Case PupilActivityViewModelCollection.CurrentListViewModel.ActivityServiceTypeCategory
												' ClassLesson, HomeTutoring, OutOfHoursClub,
												' OutOfHoursPractical and PGCourse activities need
												' status "A", while SoftOption and Bespoke need "T";
												' for example, a HomeTutoring activity with status
												' "T" leaves the tool hidden, and any other category
												' also gives False.
												Case ServiceTypeModel.ServiceTypeCategoryEnum.ClassLesson
													If PupilActivityViewModelCollection.CurrentListViewModel.ActivityStatus = "A" Then
														ShowTool = True
													End If
												Case ServiceTypeModel.ServiceTypeCategoryEnum.HomeTutoring
													If PupilActivityViewModelCollection.CurrentListViewModel.ActivityStatus = "A" Then
														ShowTool = True
													End If
												Case ServiceTypeModel.ServiceTypeCategoryEnum.OutOfHoursClub
													If PupilActivityViewModelCollection.CurrentListViewModel.ActivityStatus = "A" Then
														ShowTool = True
													End If
												Case ServiceTypeModel.ServiceTypeCategoryEnum.OutOfHoursPractical
													If PupilActivityViewModelCollection.CurrentListViewModel.ActivityStatus = "A" Then
														ShowTool = True
													End If
												Case ServiceTypeModel.ServiceTypeCategoryEnum.PGCourse
													If PupilActivityViewModelCollection.CurrentListViewModel.ActivityStatus = "A" Then
														ShowTool = True
													End If

												Case ServiceTypeModel.ServiceTypeCategoryEnum.SoftOption
													If PupilActivityViewModelCollection.CurrentListViewModel.ActivityStatus = "T" Then
														ShowTool = True
													End If
												Case ServiceTypeModel.ServiceTypeCategoryEnum.Bespoke
													If PupilActivityViewModelCollection.CurrentListViewModel.ActivityStatus = "T" Then
														ShowTool = True
													End If
											End Select
										End If

									Case Else

								End Select
							End If
						Case Else
							If ViewMode = TortenixCoreEnums.ViewModeEnum.CreateNew Then
								Return False
							Else
								ShowTool = False
								Select Case SelectedTabIndex
									Case TabIndexEnum.TabLedger
										' On the Ledger tab FinanceManager judges the tool against
										' this debtor's own invoice collection and the focused
										' view model.
										ShowTool = FinanceManager.ShowToolBarTool(ToolBarItemKey, DLInvoiceViewModelCollection, Me.FocusedViewModel)
									Case TabIndexEnum.TabActivity
										' On the Activity tab the current activity's own invoice
										' collection is used; with no current activity, or on any
										' other tab, the tool stays hidden.
										If PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing Then
											ShowTool = FinanceManager.ShowToolBarTool(ToolBarItemKey, PupilActivityViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection, Me.FocusedViewModel)
										End If

								End Select
							End If


					End Select
				End If

		End Select
		Return ShowTool
	End Function

	Public Overrides Sub ViewModeChanged()
		MyBase.ViewModeChanged()
		' Every change of view mode returns the view to the first tab, which also moves it off the
		' Ledger tab that GetTabVisible hides outside ViewRecord mode.
		If Me.SelectedTabIndex <> 0 Then
			Me.SelectedTabIndex = 0
		End If
	End Sub

	Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' The overload called next receives only the dependants mask, so the record to fetch is
		' carried in Me.ID, and it must be set before that call.
		Me.ID = ID
		Return Await GetItem(IncludeDependantsMask)
	End Function

End Class
