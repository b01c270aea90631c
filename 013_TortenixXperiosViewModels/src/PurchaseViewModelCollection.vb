' Provides a collection of purchase view models with column header text, lookup lists and bulk
' loading from purchase models. Each column header first asks UserGetLabelDsc for a label and
' otherwise falls back to a language string with a fixed English default. Each lookup list is read
' from the parent view model by property name while IsDependancyViewModel is True, and from this
' object's own field or FilterLookup when it is False. LoadDependantListAsync merges incoming
' models into VmList by PurchaseID, and IncrementUpdateStages raises the root's UpdateStages by
' one when any item has pending changes.
Option Explicit On
Option Infer On

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModelCollection
	Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

#Region "Constructors"

	''' <summary>
	''' IsDependancyViewModel defaults to True, so unless a caller passes False every lookup getter
	''' calls ParentViewModel.GetValue, which needs a non-null ParentViewModel.
	''' </summary>
	Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
		' SetRootViewModel runs first, before the parent and flag are assigned, because
		' IncrementUpdateStages later reads RootViewModel and skips its work if it is Nothing.
		SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.IsDependancyViewModel = IsDependancyViewModel
		MyBase.ComplexViewModel = False
		' InitialiseViewModel runs last, after the root, parent, dependency flag and
		' ComplexViewModel are assigned, so anything it reads from them is already set.
		InitialiseViewModel()
	End Sub

#End Region

#Region "Column Labels"

	''' <summary>
	''' Every _ColLabel getter follows this pattern and recomputes on each read with no caching.
	''' When UserGetLabelDsc returns True, the getter returns label as that call left it; otherwise
	''' it returns the language string for the same key. For example, with no user label for
	''' "AcademicYear", the result is the language string for that key, or "Academic Year" as its
	''' default.
	''' </summary>
	Public ReadOnly Property AcademicYear_ColLabel As String
		Get
			' The empty string here only seeds the variable before the user-label lookup; it is
			' not the fallback text.
			Dim label = ""
			If Not UserGetLabelDsc("AcademicYear", label) Then
				label = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("ActivityRate", label) Then
				label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationForm_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("AdditionalInformationForm", label) Then
				label = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationXML_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("AdditionalInformationXML", label) Then
				label = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ApplicationDateTime_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("ApplicationDateTime", label) Then
				label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Booker_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Booker", label) Then
				label = XperiosLanguage.GetLanguageString("Booker", "Booker")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Debtor_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Debtor", label) Then
				label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property DeliveryOffered_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("DeliveryOffered", label) Then
				label = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property DeliveryRequired_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("DeliveryRequired", label) Then
				label = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Discount_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Discount", label) Then
				label = XperiosLanguage.GetLanguageString("Discount", "Discount")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' The key "DiscountDsc" differs from "Discount", but both defaults are "Discount". The two
	''' headers therefore read the same unless a user label or language string sets them apart.
	''' </summary>
	Public ReadOnly Property DiscountDsc_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("DiscountDsc", label) Then
				label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property FinishDate_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("FinishDate", label) Then
				label = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Narrative_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Narrative", label) Then
				label = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Notes_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Notes", label) Then
				label = XperiosLanguage.GetLanguageString("Notes", "Notes")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property OfferDate_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("OfferDate", label) Then
				label = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property PupilID_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("PupilID", label) Then
				label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property PurchaseID_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("PurchaseID", label) Then
				label = XperiosLanguage.GetLanguageString("PurchaseID", "Purchase ID")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Quantity_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Quantity", label) Then
				label = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ResourceGroup_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("ResourceGroup", label) Then
				label = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ResourceType_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("ResourceType", label) Then
				label = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("ServiceType", label) Then
				label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property StartDate_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("StartDate", label) Then
				label = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Status_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Status", label) Then
				label = XperiosLanguage.GetLanguageString("Status", "Status")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Tags_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Tags", label) Then
				label = XperiosLanguage.GetLanguageString("Tags", "Tags")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Term1 to Term6 each use their own key, so each of the six term columns can be relabelled
	''' independently.
	''' </summary>
	Public ReadOnly Property Term1InvoiceLineID_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Term1InvoiceLineID", label) Then
				label = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Term2InvoiceLineID_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Term2InvoiceLineID", label) Then
				label = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Term3InvoiceLineID_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Term3InvoiceLineID", label) Then
				label = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Term4InvoiceLineID_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Term4InvoiceLineID", label) Then
				label = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Term5InvoiceLineID", label) Then
				label = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Term6InvoiceLineID_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("Term6InvoiceLineID", label) Then
				label = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' The default text here is "VATCode" with no space, unlike the spaced defaults of the other
	''' multi-word columns.
	''' </summary>
	Public ReadOnly Property VATCode_ColLabel As String
		Get
			Dim label = ""
			If Not UserGetLabelDsc("VATCode", label) Then
				label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			End If
			Return label
		End Get
	End Property

#End Region

#Region "IncrementUpdateStages"

	''' <summary>
	''' Overloads hides a base member with the same name and signature. The counter rises by exactly
	''' one however many items changed. For example, with three items of which two are modified,
	''' UpdateStages goes from 4 to 5, and with no modified items it stays at 4.
	''' </summary>
	Public Overloads Sub IncrementUpdateStages()

		' Items whose ItemModelBase is Nothing are skipped rather than dereferenced. Count <> 0
		' enumerates every match, though any single match is enough to take the branch.
		If RootViewModel IsNot Nothing AndAlso VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
			RootViewModel.UpdateStages += 1
		End If

	End Sub

#End Region

#Region "Dependant Lists"

	''' <summary>
	''' Backing field that the AcademicYearLK getter returns only when IsDependancyViewModel is
	''' False.
	''' </summary>
	Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
	''' <summary>
	''' Every lookup property here follows this pattern. While dependent, the getter ignores the
	''' field and fetches the parent's value by the string property name, so a rename on the parent
	''' must be matched in that string. The setter always writes the field, so a list set while
	''' dependent is not returned until the flag is False.
	''' </summary>
	Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
			Else
				Return m_AcademicYearLK
			End If
		End Get
		Set(value As List(Of LKAcademicYearViewModel))
			m_AcademicYearLK = value
		End Set
	End Property

	''' <summary>
	''' When dependent, this returns the parent's filtered list, not a filter of this object's list.
	''' Otherwise the column name and the full AcademicYearLK are passed to FilterLookup, and in
	''' that branch AcademicYearLK is the local field.
	''' </summary>
	Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
			Else
				' If AcademicYearLK was never set, FilterLookup receives Nothing.
				Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
			End If
		End Get
	End Property

	Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
	Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("ActivityRateLK")
			Else
				Return m_ActivityRateLK
			End If
		End Get
		Set(value As List(Of LKActivityRateViewModel))
			m_ActivityRateLK = value
		End Set
	End Property

	Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("AvailableActivityRateLK")
			Else
				Return FilterLookup(Of LKActivityRateViewModel)("ActivityRate", ActivityRateLK)
			End If
		End Get
	End Property

	''' <summary>
	''' The lookup is named TortenixForm, and no _ColLabel in this class uses that key.
	''' </summary>
	Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
	Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
			Else
				Return m_TortenixFormLK
			End If
		End Get
		Set(value As List(Of LKTortenixFormViewModel))
			m_TortenixFormLK = value
		End Set
	End Property

	Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
			Else
				' FilterLookup is given "TortenixForm" as its column name, not a name used by any
				' column label above.
				Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
			End If
		End Get
	End Property

	Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
	Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("ResourceGroupLK")
			Else
				Return m_ResourceGroupLK
			End If
		End Get
		Set(value As List(Of LKResourceGroupViewModel))
			m_ResourceGroupLK = value
		End Set
	End Property

	Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("AvailableResourceGroupLK")
			Else
				Return FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", ResourceGroupLK)
			End If
		End Get
	End Property

	Private m_ResourceTypeLK As List(Of LKResourceTypeViewModel)
	Public Property ResourceTypeLK As List(Of LKResourceTypeViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKResourceTypeViewModel))("ResourceTypeLK")
			Else
				Return m_ResourceTypeLK
			End If
		End Get
		Set(value As List(Of LKResourceTypeViewModel))
			m_ResourceTypeLK = value
		End Set
	End Property

	Public ReadOnly Property AvailableResourceTypeLK As List(Of LKResourceTypeViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKResourceTypeViewModel))("AvailableResourceTypeLK")
			Else
				' The dependency check here and the one inside ResourceTypeLK read the same flag,
				' so the non-dependent branch always filters the locally stored list.
				Return FilterLookup(Of LKResourceTypeViewModel)("ResourceType", ResourceTypeLK)
			End If
		End Get
	End Property

	Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
	Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
			Else
				Return m_ServiceTypeLK
			End If
		End Get
		Set(value As List(Of LKServiceTypeViewModel))
			m_ServiceTypeLK = value
		End Set
	End Property

	Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
			Else
				Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
			End If
		End Get
	End Property

	Private m_VATCodeLK As List(Of LKVATCodeViewModel)
	Public Property VATCodeLK As List(Of LKVATCodeViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
			Else
				Return m_VATCodeLK
			End If
		End Get
		Set(value As List(Of LKVATCodeViewModel))
			m_VATCodeLK = value
		End Set
	End Property

	Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
		Get
			If IsDependancyViewModel Then
				Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
			Else
				Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
			End If
		End Get
	End Property

	''' <summary>
	''' Items are processed one at a time in ItemList order, because each item's two awaits finish
	''' before the next item starts. View models already in VmList whose PurchaseID is not in
	''' ItemList are left unchanged. A Nothing ItemList fails at the For Each.
	''' </summary>
	Public Async Function LoadDependantListAsync(ItemList As List(Of PurchaseModel)) As Task

		For Each item In ItemList
			' FirstOrDefault takes the first view model with a matching PurchaseID, so any later
			' duplicates in VmList are not updated.
			Dim vm = VmList.Where(Function(x) x.PurchaseID = item.PurchaseID).FirstOrDefault

			'If it doesn't exist create it, otherwise update the item model
			If vm Is Nothing Then
				' A new view model is built with this collection as its owner and the incoming
				' model. The remaining arguments are passed as fixed values.
				vm = New PurchaseViewModel(Me, True, item, Nothing, False)
			Else
				' An existing view model is kept and only its ItemModel is replaced, so the view
				' model object stays the same while its data changes.
				vm.ItemModel = item
			End If

			' Both calls run for new and reused view models alike. GetLinkedTablesAsync is awaited
			' only after InitialiseDataloadAsync completes, so the linked-table load always
			' follows the data initialisation for that item.
			Await vm.InitialiseDataloadAsync
			Await vm.GetLinkedTablesAsync

		Next

	End Function


#End Region

End Class
