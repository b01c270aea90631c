' Adds to the study record card view model a computed display caption, a default form size, a
' typed cast of its lookup view model, and the handling of its child study item collection.
' DefineDependantViewModels builds that collection and subscribes to its list changes.
' LoadLinkedTables fills it from the model, SetLookupValues and ClearDependencyLists empty it, and
' AddStudyItem grows it through the model first. The remaining members copy lookups into lists and
' project fields of the chosen service type entry, most with a label and a visibility rule. Each
' projected field reads through ServiceType_ServiceTypeLK, which caches the lookup entry whose ID
' matches ServiceType.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class StudyViewModel
	Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.StudyModel)

	Public ReadOnly Property DisplayName As String
		Get
			' A non-empty result from GetDisplayName overrides every fallback below. In VB a
			' Nothing string also compares equal to "", so both an unset and an empty name fall
			' through.
			Dim ReturnValue As String = GetDisplayName()

			If ReturnValue = "" Then
				' Without a lookup view model the caption comes from StudyDsc, with Nothing
				' treated as empty. A newly added record with no description then shows the fixed
				' adding text. When a lookup view model exists, its own DisplayName is used
				' instead and StudyDsc is ignored.
				If LKViewModel Is Nothing Then
					ReturnValue = CoreFunctions.IIf(Of String)(StudyDsc Is Nothing, "", StudyDsc)
					If ReturnValue = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
						ReturnValue = "Adding New Record"
					End If
				Else
					ReturnValue = LKViewModel.DisplayName
				End If
			End If

			Return ReturnValue
		End Get
	End Property

#Region "Dependant ViewModels"


	Public Property CurrentStudyItemViewModel As StudyItemViewModel
		Get
			Return m_CurrentStudyItemViewModel
		End Get
		Set(ByVal value As StudyItemViewModel)
			' ChangePropertyValue receives an empty property name, so the notification for this
			' property is raised here explicitly, and only when ChangePropertyValue reports that
			' the stored value changed.
			If ChangePropertyValue(m_CurrentStudyItemViewModel, value, "") Then
				RaisePropertyChanged(NameOf(CurrentStudyItemViewModel))
			End If
		End Set
	End Property

#End Region

#Region "Form Width/Height"

	Public ReadOnly Property FormWidth As Integer
		Get
			' A user-configured width above zero wins, and zero or a negative value falls back to
			' the default. For example, 0 gives 800 and 1024 gives 1024. UserGetFormWidth is
			' called a second time to return the value.
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth()
			Else
				Return 800
			End If
		End Get
	End Property

	Public ReadOnly Property FormHeight As Integer
		Get
			' Uses the same rule as FormWidth: 0 gives 560, and any positive user height is
			' returned as is.
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight()
			Else
				Return 560
			End If
		End Get
	End Property

#End Region

#Region "Typed View Models"


	Public ReadOnly Property LKStudyViewModel As LKStudyViewModel
		Get
			' CType raises InvalidCastException if LKViewModel holds another type, and a Nothing
			' LKViewModel casts to Nothing.
			Return CType(LKViewModel, LKStudyViewModel)
		End Get
	End Property

#End Region

#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
		MyBase.New()

		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel

		' When no explicit view model is passed, the parent record card also serves as the parent
		' view model.
		If ViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ViewModel
		End If

	End Sub

#End Region

	Public Overrides Sub DefineDependantViewModels()
		' This view model is passed as both the first and the third argument. Handling
		' CollectionChanged on vmList lets LinkedTable_CollectionChanged react when child items
		' are added or removed. This must run before SetLookupValues, ClearDependencyLists or
		' AddStudyItem, which use the collection without checking it for Nothing.
		StudyItemViewModelCollection = New StudyItemViewModelCollection(Me, ParentContainerViewModel, Me, True)
		AddHandler StudyItemViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged

	End Sub

	''' <summary>
	''' Prepares a new study: the child list is cleared, and ServiceType and VATCode default to the
	''' first entry of their lookups. Both checks always run, so with both lookups empty two error
	''' messages appear. The result can be False even though one of the two defaults was set.
	''' </summary>
	Protected Overrides Function SetLookupValues() As Boolean
		Dim ReturnValue As Boolean = True

		StudyItemViewModelCollection.ClearCollection()

		If ServiceTypeLK.Count > 0 Then
			ServiceType = ServiceTypeLK.First.ID
		Else
			DisplayErrorMessage("Add New Study", "Cannot create Study As no entries In tblServiceType list")
			ReturnValue = False
		End If

		If VATCodeLK.Count > 0 Then
			VATCode = VATCodeLK.First.ID
		Else
			DisplayErrorMessage("Add New Study", "Cannot create Study As no entries In tblVATCode list")
			ReturnValue = False
		End If

		Return ReturnValue

	End Function

	Protected Overrides Sub ClearDependencyLists()
		StudyItemViewModelCollection.ClearCollection()
	End Sub

	Protected Overrides Sub LoadLinkedTables()

		' Unlike the other collection members, this one tolerates a missing collection. ItemModel
		' must be set, though, because its StudyItemModels is read.
		If StudyItemViewModelCollection IsNot Nothing Then
			StudyItemViewModelCollection.LoadDependantList(ItemModel.StudyItemModels)
		End If

	End Sub

	Public Function AddStudyItem() As StudyItemViewModel
		Dim Model As Tortenix.Xperios.Models.StudyItemModel
		Dim ViewModel As StudyItemViewModel

		' The model creates the child record first and the collection then wraps that record in a
		' view model, which keeps the two paired. Modified marks the study itself as changed even
		' though only a child was added.
		Model = ItemModel.AddStudyItem
		ViewModel = StudyItemViewModelCollection.Add(Model)
		Modified = True

		Return ViewModel

	End Function

	Public Overrides Sub SetRecordID(ID As Guid)
		' The generic record ID is stored in the Study property.
		Study = ID
	End Sub

#Region "LK Views"


	Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
		Get
			If ServiceTypeLK IsNot Nothing Then
				' Where with an always-true predicate keeps every entry, so the result is a new
				' List holding the whole lookup in its existing order. Adding to or removing from
				' this list leaves the lookup unchanged. A missing lookup yields Nothing rather
				' than an empty list.
				Return ServiceTypeLK.Where(Function(l) True).ToList
			Else
				Return Nothing
			End If
		End Get
	End Property


	Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
		Get
			If VATCodeLK IsNot Nothing Then
				' Follows the same copy-every-entry pattern for the VAT code lookup, with Nothing
				' when the lookup is missing.
				Return VATCodeLK.Where(Function(l) True).ToList
			Else
				Return Nothing
			End If
		End Get
	End Property


	Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
		Get
			If LedgerCodeLK IsNot Nothing Then
				' Follows the same copy-every-entry pattern for ledger codes.
				Return LedgerCodeLK.Where(Function(l) True).ToList
			Else
				Return Nothing
			End If
		End Get
	End Property


	Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
		Get
			If DiscountCodeLK IsNot Nothing Then
				' Follows the same copy-every-entry pattern for discount codes.
				Return DiscountCodeLK.Where(Function(l) True).ToList
			Else
				Return Nothing
			End If
		End Get
	End Property


	Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
		Get
			If LeaveReasonLK IsNot Nothing Then
				' Follows the same copy-every-entry pattern for leave reasons.
				Return LeaveReasonLK.Where(Function(l) True).ToList
			Else
				Return Nothing
			End If
		End Get
	End Property
#End Region

#Region "LK Properties"

	Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
		Get
			Dim liLK As LKServiceTypeViewModel

			If ServiceTypeLK Is Nothing Then
				Return Nothing

			Else
				' The cached entry is reused only while its ID equals ServiceType; otherwise a
				' linear scan refreshes it. For example, if ServiceType moves from A to B, the
				' cached ID A no longer matches, so the scan finds B and caches it. If no entry
				' matches, the cache stays Nothing and the next read scans again.
				If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
					m_ServiceType_ServiceTypeLK = Nothing
					For Each liLK In ServiceTypeLK
						If liLK.ID = ServiceType Then
							m_ServiceType_ServiceTypeLK = liLK
							Exit For
						End If
					Next
				End If

				Return m_ServiceType_ServiceTypeLK
			End If

		End Get
		Set(ByVal value As LKServiceTypeViewModel)

			' The setter stores the entry even when it is Nothing. It copies the ID into
			' ServiceType and sets Modified only when the ID actually differs, so assigning
			' Nothing leaves ServiceType unchanged.
			m_ServiceType_ServiceTypeLK = value
			If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
				ServiceType = m_ServiceType_ServiceTypeLK.ID
				Modified = True
			End If

		End Set
	End Property


	Public ReadOnly Property ServiceType_DisplayName As String
		Get
			' In the designer a placeholder is returned so bindings show text without lookup data.
			' The same applies to every projected field below.
			If Bootstrapper.isDesignMode Then
				Return "(DisplayName)"
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .DisplayName
					Else
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	<VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
	Public ReadOnly Property ServiceType_ServiceTypeDsc As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(ServiceTypeDsc Value)"
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .ServiceTypeDsc
					Else
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
		Get
			Dim Text As String = ""

			' A user-defined label takes priority. Otherwise the text is fetched by field key,
			' with the English phrase as the default. Every label property below follows this
			' rule.
			If Not UserGetLabelDsc(NameOf(ServiceType_ServiceTypeDsc), Text) Then
				Text = EnsembleViewModel.GetTextString("ServiceTypeDsc", "Service Type")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
		Get

			' The hide and show results are absolute. The conditional result hides the field only
			' in edit mode when the description is empty or Nothing, and shows it in any other
			' mode. Any other result falls through to False.
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_ServiceTypeDsc))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						If ServiceType_ServiceTypeDsc = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblServiceType", "ServiceTypeCategory")>
	Public ReadOnly Property ServiceType_ServiceTypeCategory As System.Byte
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .ServiceTypeCategory
					Else
						' Returning Nothing from a Byte property yields 0, and the formatted text
						' maps 0 to an empty string.
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
		Get
			Dim Text As String = ""

			' A user formatter wins. Otherwise the category number maps to a fixed label, so 4
			' gives Group Membership. A value of 0, which occurs when no lookup entry is found, or
			' any value outside 1 to 10 gives an empty string.
			If Not UserGetFormattedValue(NameOf(ServiceType_ServiceTypeCategory), Text) Then
				Select Case ServiceType_ServiceTypeCategory
					Case 1
						Text = "Centre Direct Tuition"
					Case 2
						Text = "Event"
					Case 3
						Text = "School Direct Tuition"
					Case 4
						Text = "Group Membership"
					Case 5
						Text = "Audition"
					Case 6
						Text = "Hire"
					Case 7
						Text = "Exams Sessions"
					Case 8
						Text = "Pupil 1 to 1 Tuition"
					Case 9
						Text = "Study"
					Case 10
						Text = "Indirect Tuition"
					Case Else
						Text = ""
				End Select
			End If

			Return Text

		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
		Get
			Dim Text As String = ""

			If Not UserGetLabelDsc(NameOf(ServiceType_ServiceTypeCategory), Text) Then
				Text = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility(NameOf(ServiceType_ServiceTypeCategory))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				' For this field the conditional result shows it in both modes, so only the hide
				' result hides it.
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						Return True
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblServiceType", "Department")>
	Public ReadOnly Property ServiceType_Department As System.Nullable(Of System.Guid)
		Get
			If Bootstrapper.isDesignMode Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .Department
					Else
						' Nothing here gives a Nullable(Of Guid) without a value, and the
						' visibility rule tests for that with IsNothing.
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_Department_Label As String
		Get
			Dim Text As String = ""

			If Not UserGetLabelDsc(NameOf(ServiceType_Department), Text) Then
				Text = EnsembleViewModel.GetTextString("Department", "Department")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_Department_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility(NameOf(ServiceType_Department))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						' IsNothing on a Nullable with no value is True, so in edit mode the
						' conditional case hides the field when no department is set.
						If IsNothing(ServiceType_Department) Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=255)>
	Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(TermsAndConditionsURL Value)"
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .TermsAndConditionsURL
					Else
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
		Get
			Dim Text As String = ""

			If Not UserGetLabelDsc(NameOf(ServiceType_TermsAndConditionsURL), Text) Then
				Text = EnsembleViewModel.GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility(NameOf(ServiceType_TermsAndConditionsURL))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						' An unset URL is Nothing, which equals "" in VB, so in edit mode the
						' conditional case hides both an empty URL and a missing lookup entry.
						If ServiceType_TermsAndConditionsURL = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
	Public ReadOnly Property ServiceType_TermsAndConditions As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(TermsAndConditions Value)"
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .TermsAndConditions
					Else
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
		Get
			Dim Text As String = ""

			If Not UserGetLabelDsc(NameOf(ServiceType_TermsAndConditions), Text) Then
				Text = EnsembleViewModel.GetTextString("TermsAndConditions", "Terms And Conditions")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility(NameOf(ServiceType_TermsAndConditions))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						' Applies the same empty-or-Nothing test to the long terms text.
						If ServiceType_TermsAndConditions = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
	Public ReadOnly Property ServiceType_FromEmail As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(FromEmail Value)"
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .FromEmail
					Else
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_FromEmail_Label As String
		Get
			Dim Text As String = ""

			If Not UserGetLabelDsc(NameOf(ServiceType_FromEmail), Text) Then
				Text = EnsembleViewModel.GetTextString("FromEmail", "From Email")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility(NameOf(ServiceType_FromEmail))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						' Applies the same empty-or-Nothing test to the sender email.
						If ServiceType_FromEmail = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
	Public ReadOnly Property ServiceType_ReplyEmail As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(ReplyEmail Value)"
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .ReplyEmail
					Else
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_ReplyEmail_Label As String
		Get
			Dim Text As String = ""

			If Not UserGetLabelDsc(NameOf(ServiceType_ReplyEmail), Text) Then
				Text = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility(NameOf(ServiceType_ReplyEmail))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						' Applies the same empty-or-Nothing test to the reply email.
						If ServiceType_ReplyEmail = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
	Public ReadOnly Property ServiceType_EnquiryTelNo As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(EnquiryTelNo Value)"
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .EnquiryTelNo
					Else
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
		Get
			Dim Text As String = ""

			If Not UserGetLabelDsc(NameOf(ServiceType_EnquiryTelNo), Text) Then
				Text = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility(NameOf(ServiceType_EnquiryTelNo))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						' Applies the same empty-or-Nothing test to the enquiry phone number.
						If ServiceType_EnquiryTelNo = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblServiceType", "OfferDiscountCodes")>
	Public ReadOnly Property ServiceType_OfferDiscountCodes As System.Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .OfferDiscountCodes
					Else
						' Returning Nothing from a Boolean property yields False, so a missing
						' lookup entry reads as not offering discount codes.
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
		Get
			Dim Text As String = ""

			If Not UserGetLabelDsc(NameOf(ServiceType_OfferDiscountCodes), Text) Then
				Text = EnsembleViewModel.GetTextString("OfferDiscountCodes", "Offer Discount Codes")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility(NameOf(ServiceType_OfferDiscountCodes))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						' The conditional result always shows this flag, so only the hide result
						' hides it.
						Return True
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblServiceType", "OfferBursary")>
	Public ReadOnly Property ServiceType_OfferBursary As System.Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .OfferBursary
					Else
						' A missing lookup entry reads as False here, the same as for the discount
						' code flag.
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferBursary_Label As String
		Get
			Dim Text As String = ""

			If Not UserGetLabelDsc(NameOf(ServiceType_OfferBursary), Text) Then
				Text = EnsembleViewModel.GetTextString("OfferBursary", "Offer Bursary")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferBursary_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility(NameOf(ServiceType_OfferBursary))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						Return True
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblServiceType", "Require2ndContact")>
	Public ReadOnly Property ServiceType_Require2ndContact As System.Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						' A missing lookup entry makes the second-contact requirement False.
						Return .Require2ndContact
					Else
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_Require2ndContact_Label As String
		Get
			Dim Text As String = ""

			If Not UserGetLabelDsc(NameOf(ServiceType_Require2ndContact), Text) Then
				Text = EnsembleViewModel.GetTextString("Require2ndContact", "Require 2nd Contact")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_Require2ndContact_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility(NameOf(ServiceType_Require2ndContact))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						' For the second-contact requirement, the conditional result shows the
						' field in either mode.
						Return True
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")>
	Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess As System.Nullable(Of System.Guid)
		Get
			If Bootstrapper.isDesignMode Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				With ServiceType_ServiceTypeLK
					If .IsNotNothing Then
						Return .EmailTemplateApplicationSuccess
					Else
						Return Nothing
					End If
				End With
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Label As String
		Get
			Dim Text As String = ""

			If Not UserGetLabelDsc(NameOf(ServiceType_EmailTemplateApplicationSuccess), Text) Then
				Text = EnsembleViewModel.GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")
			End If

			Return Text
		End Get
	End Property

	Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility(NameOf(ServiceType_EmailTemplateApplicationSuccess))
				Case TortenixCoreEnums.CheckVisibilityEnum.hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.conditional
					If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
						' In edit mode the conditional case hides the template field when the
						' nullable has no value, which includes the case of a missing lookup
						' entry.
						If IsNothing(ServiceType_EmailTemplateApplicationSuccess) Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

#End Region

	Private StatsCalculated As Boolean = False

End Class
