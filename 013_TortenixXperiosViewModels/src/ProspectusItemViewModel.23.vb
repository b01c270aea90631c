' Supplies a prospectus item's display properties: visibility, label and formatted text for fields
' reached through the linked teacher and VAT code lookups; radio-style flags over Frequency;
' filtered lookup lists for subjects, activity rates and school years; and Title and
' DescriptionDetail, which read from the language entry matching the configured language. Each
' visibility getter first asks UserCodeCheckVisibility and applies its own rule only when the
' answer is Notspecified. Each field label likewise asks UserGetLabelDsc before falling back to a
' language string. The lifecycle overrides reset the tab and defaults, set the dependants mask
' before an item is fetched, and tie subject dragging and the translation-sync flag to view mode
' changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModel
	Inherits ListModifyItemBaseViewModel
	Implements IDragAndDropCollectionViewModel

	''' <summary>
	''' With no user override, view mode hides the field when the teacher contact ID has no value,
	''' so read-only screens skip blanks; any other view mode shows it so a value can be entered. An
	''' unrecognised visibility result hides it.
	''' </summary>
	Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
						If Not TeacherID_ZendevioContactID.HasValue Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Design mode returns False without touching the lookup. At run time the value comes from
	''' TeacherID_TeacherLK, and the result is False when no teacher lookup is loaded.
	''' </summary>
	<VSEditor("tblContact", "BlockAllCommunication")>
	Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim teacherLK As LKTeacherViewModel = TeacherID_TeacherLK
				If teacherLK Is Nothing Then
					Return False
				Else
					Return teacherLK.BlockAllCommunication
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
		Get
			Dim labelDsc As String = ""
			' UserGetLabelDsc fills labelDsc by reference and returns True when a user label
			' exists; otherwise the language string is used, with its English text as fallback.
			' The other field labels here follow the same pattern.
			If Not UserGetLabelDsc("TeacherID_BlockAllCommunication", labelDsc) Then
				labelDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
		Get
			' Notspecified shows this flag in every view mode; unlike the text and number fields
			' there is no empty-value check.
			Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Design mode returns placeholder text. At run time the result is Nothing when no VAT code
	''' lookup is linked.
	''' </summary>
	<VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
	Public ReadOnly Property VATCode_VATCodeDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(VATCodeDsc Value)"
			Else
				Dim vatCodeLK As LKVATCodeViewModel = VATCode_VATCodeLK
				If vatCodeLK Is Nothing Then
					Return Nothing
				Else
					Return vatCodeLK.VATCodeDsc
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeDsc_Label As String
		Get
			Dim labelDsc As String = ""
			If Not UserGetLabelDsc("VATCode_VATCodeDsc", labelDsc) Then
				labelDsc = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
						' VB string equality treats Nothing as equal to "", so both a missing VAT
						' code lookup and an empty description hide the field in view mode.
						If VATCode_VATCodeDsc = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblVATCode", "VATRate")>
	Public ReadOnly Property VATCode_VATRate As Single
		Get
			' Design mode returns 1, a nonzero rate, so the designer shows the field. At run time
			' a missing lookup gives 0, and the lookup's rate is converted with CSng.
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				Dim vatCodeLK As LKVATCodeViewModel = VATCode_VATCodeLK
				If vatCodeLK Is Nothing Then
					Return 0
				Else
					Return CSng(vatCodeLK.VATRate)
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property VATCode_VATRate_Formatted As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetFormattedValue("VATCode_VATRate", formattedValue) Then
				' Without user formatting, "{0}" uses the Single's default text, so 17.5 gives
				' "17.5" and 20 gives "20", with the decimal separator taken from the current
				' culture.
				formattedValue = String.Format("{0}", VATCode_VATRate)
			End If
			Return formattedValue
		End Get
	End Property

	Public ReadOnly Property VATCode_VATRate_Label As String
		Get
			Dim labelDsc As String = ""
			If Not UserGetLabelDsc("VATCode_VATRate", labelDsc) Then
				labelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property VATCode_VATRate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VATCode_VATRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
						' A zero rate hides the field in view mode, whether it comes from a
						' zero-rated code or from a missing lookup.
						If VATCode_VATRate = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property VATCode_Archive_Label As String
		Get
			Dim labelDsc As String = ""
			If Not UserGetLabelDsc("VATCode_Archive", labelDsc) Then
				labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return labelDsc
		End Get
	End Property

	''' <summary>
	''' Archive visibility depends only on the user override; neither view mode nor value affects
	''' it.
	''' </summary>
	Public ReadOnly Property VATCode_Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VATCode_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
	Public ReadOnly Property VATCode_VATCodeRef As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(VATCodeRef Value)"
			Else
				Dim vatCodeLK As LKVATCodeViewModel = VATCode_VATCodeLK
				If vatCodeLK Is Nothing Then
					Return Nothing
				Else
					Return vatCodeLK.VATCodeRef
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeRef_Label As String
		Get
			Dim labelDsc As String = ""
			If Not UserGetLabelDsc("VATCode_VATCodeRef", labelDsc) Then
				labelDsc = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
						' As with the description, Nothing from a missing lookup compares equal to
						' "" here.
						If VATCode_VATCodeRef = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' FrequencyNone, FrequencyDaily and FrequencyTermly act as radio flags over Frequency values
	''' 0, 1 and 2. Each setter acts only on True, so the False sent to a radio that is being
	''' unchecked leaves Frequency for the newly checked one to set. A Frequency outside 0 to 2
	''' leaves all three flags False.
	''' </summary>
	Public Property FrequencyNone As Boolean
		Get
			Return CBool(Frequency = 0)
		End Get
		Set(value As Boolean)
			If value Then
				Frequency = 0
			End If
		End Set
	End Property

	Public Property FrequencyDaily As Boolean
		Get
			Return CBool(Frequency = 1)
		End Get
		Set(value As Boolean)
			If value Then
				Frequency = 1
			End If
		End Set
	End Property

	Public Property FrequencyTermly As Boolean
		Get
			Return CBool(Frequency = 2)
		End Get
		Set(value As Boolean)
			If value Then
				Frequency = 2
			End If
		End Set
	End Property

	Public ReadOnly Property PrimaryProspectusItemLanguageViewModel As ProspectusItemLanguageViewModel
		Get
			' Returns the first language entry whose Language equals the configured language, or
			' Nothing when none matches.
			Return Me.ProspectusItemLanguageViewModelCollection.VmList.Where(Function(x) x.Language = XperiosViewModel.CurrentConfiguration.Language).FirstOrDefault()
		End Get
	End Property

	Public Property SyncTranslationsRequired As Boolean
		Get
			Return m_SyncTranslationsRequired
		End Get
		Set(value As Boolean)
			' The property-changed notification and the toolbar refresh run only when
			' ChangePropertyValue reports a change.
			If Me.ChangePropertyValue(m_SyncTranslationsRequired, value, "") Then
				RaisePropertyChanged("SyncTranslationsRequired")
				ToolbarCoordinator.RefreshToolbarOnce()
			End If
		End Set
	End Property

	Public ReadOnly Property ProspectusItemSubjectUnallocatedList As List(Of LKSubjectViewModel)
		Get
			If AvailableSubjectLK Is Nothing OrElse Me.ProspectusItemSubjectViewModelCollection Is Nothing Then
				Return Nothing
			Else
				' Lists available subjects that no allocated entry references (Subject = ID),
				' sorted by description. For example, with Art, Maths and Music available and
				' Maths allocated, the result is Art, Music. A new list is built on every read.
				Return AvailableSubjectLK.Where(Function(x) Not Me.ProspectusItemSubjectViewModelCollection.VmList.Any(Function(d) d.Subject = x.ID)).OrderBy(Function(x) x.SubjectDsc).ToList()
			End If
		End Get
	End Property

	Public Property SelectedLKSubjectViewModel As LKSubjectViewModel
		Get
			Return m_SelectedLKSubjectViewModel
		End Get
		Set(value As LKSubjectViewModel)
			If Me.ChangePropertyValue(m_SelectedLKSubjectViewModel, value, "") Then
				RaisePropertyChanged("SelectedLKSubjectViewModel")
			End If
		End Set
	End Property

	Public ReadOnly Property ActivityRateLKFilteredList As List(Of LKActivityRateViewModel)
		Get
			' The rate filter is chosen by service-type category, then by LinkedToTerms. For
			' scheduled purchases, Frequency 0 takes priority and selects one-off "P" rates. An
			' unrecognised category returns Nothing. For example, direct tuition with
			' LinkedToTerms False gives non-archived "D" rates whose charge basis is not "T".
			If ServiceTypeModel.IsIndirectTuitionServiceType(CType(ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) Then
				If LinkedToTerms Then
					Return ActivityRateLK.Where(Function(x) IsIndirectTuitionTermRate(x)).ToList()
				Else
					Return ActivityRateLK.Where(Function(x) IsIndirectTuitionNonTermRate(x)).ToList()
				End If
			ElseIf ServiceTypeModel.IsDirectTuitionServiceType(CType(ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) Then
				If LinkedToTerms Then
					Return ActivityRateLK.Where(Function(x) IsDirectTuitionTermRate(x)).ToList()
				Else
					Return ActivityRateLK.Where(Function(x) IsDirectTuitionNonTermRate(x)).ToList()
				End If
			ElseIf ServiceTypeModel.IsScheduledPurchaseServiceType(CType(ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) Then
				If Frequency = 0 Then
					Return ActivityRateLK.Where(Function(x) IsScheduledPurchaseOneOffRate(x)).ToList()
				ElseIf LinkedToTerms Then
					Return ActivityRateLK.Where(Function(x) IsScheduledPurchaseTermRate(x)).ToList()
				Else
					Return ActivityRateLK.Where(Function(x) IsScheduledPurchaseNonTermRate(x)).ToList()
				End If
			Else
				Return Nothing
			End If
		End Get
	End Property

	' Rate type "S" is a school billed (indirect) tuition charge, "D" a pupil billed (direct) one;
	' charge basis "T" is a term rate and "P" a single set price.
	Private Function IsIndirectTuitionTermRate(x As LKActivityRateViewModel) As Boolean
		Return Not x.Archive AndAlso x.ActivityRateType = "S" AndAlso x.ActivityRateChargeBasis = "T"
	End Function

	Private Function IsIndirectTuitionNonTermRate(x As LKActivityRateViewModel) As Boolean
		Return Not x.Archive AndAlso x.ActivityRateType = "S" AndAlso x.ActivityRateChargeBasis <> "T"
	End Function

	Private Function IsDirectTuitionTermRate(x As LKActivityRateViewModel) As Boolean
		Return Not x.Archive AndAlso x.ActivityRateType = "D" AndAlso x.ActivityRateChargeBasis = "T"
	End Function

	Private Function IsDirectTuitionNonTermRate(x As LKActivityRateViewModel) As Boolean
		Return Not x.Archive AndAlso x.ActivityRateType = "D" AndAlso x.ActivityRateChargeBasis <> "T"
	End Function

	''' <summary>
	''' The scheduled-purchase filters ignore ActivityRateType and split only on charge basis: "P",
	''' "T", or anything else. No non-archived rate matches more than one of the three.
	''' </summary>
	Private Function IsScheduledPurchaseOneOffRate(x As LKActivityRateViewModel) As Boolean
		Return Not x.Archive AndAlso x.ActivityRateChargeBasis = "P"
	End Function

	Private Function IsScheduledPurchaseTermRate(x As LKActivityRateViewModel) As Boolean
		Return Not x.Archive AndAlso x.ActivityRateChargeBasis = "T"
	End Function

	Private Function IsScheduledPurchaseNonTermRate(x As LKActivityRateViewModel) As Boolean
		Return Not x.Archive AndAlso x.ActivityRateChargeBasis <> "T" AndAlso x.ActivityRateChargeBasis <> "P"
	End Function

	Public ReadOnly Property ListItemColour As TortenixCoreEnums.StandardColoursEnum
		Get
			' Archived items are drawn in the contrast colour; all others use the standard
			' foreground.
			If Archive Then
				Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast3
			Else
				Return TortenixCoreEnums.StandardColoursEnum.ForegroundSTD
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityRate_Visible As Boolean
		Get
			' Rates are shown only when the parent collection is not assignable.
			Return Not ParentCollection.Assignable
		End Get
	End Property

	Public Property ActivityPlanList As List(Of KeyValuePair(Of Guid, String))
		Get
			' Until a list is assigned, the first read builds three named entries with newly
			' generated keys. Later reads reuse them until the setter replaces the list.
			If m_ActivityPlanList Is Nothing Then
				m_ActivityPlanList = New List(Of KeyValuePair(Of Guid, String))
				m_ActivityPlanList.Add(New KeyValuePair(Of Guid, String)(Guid.NewGuid(), "Plan 1"))
				m_ActivityPlanList.Add(New KeyValuePair(Of Guid, String)(Guid.NewGuid(), "Plan 2"))
				m_ActivityPlanList.Add(New KeyValuePair(Of Guid, String)(Guid.NewGuid(), "Plan 3"))
			End If
			Return m_ActivityPlanList
		End Get
		Set(value As List(Of KeyValuePair(Of Guid, String)))
			m_ActivityPlanList = value
		End Set
	End Property

	Public Property ActivityPlanPair As KeyValuePair(Of Guid, String)
		Get
			' Nothing here becomes the default pair (Guid.Empty, Nothing), the same as
			' FirstOrDefault returns when no key matches.
			If Not ActivityPlan.HasValue Then
				Return Nothing
			Else
				Return ActivityPlanList.Where(Function(x) CBool(x.Key = ActivityPlan)).FirstOrDefault()
			End If
		End Get
		Set(value As KeyValuePair(Of Guid, String))
			' A Guid.Empty key, such as the default pair from a cleared selection, clears
			' ActivityPlan. The notification is raised on every set, even when nothing changed.
			If value.Key = Guid.Empty Then
				ActivityPlan = Nothing
			Else
				ActivityPlan = value.Key
			End If
			RaisePropertyChanged("ActivityPlanPair")
		End Set
	End Property

	Public Property FromSchoolYear_SchoolYearLK As KeyValuePair(Of Integer, String)
		Get
			' Looks the year up by key. When nothing matches, the result is the default pair (0,
			' Nothing), so the formatted text below is Nothing.
			Return AvailableSchoolYearsLK.Where(Function(x) x.Key = FromSchoolYear).FirstOrDefault()
		End Get
		Set(value As KeyValuePair(Of Integer, String))
			' Unlike the ChangePropertyValue setters, this marks the item Modified directly on
			' every set.
			FromSchoolYear = value.Key
			Modified = True
		End Set
	End Property

	Public Property ToSchoolYear_SchoolYearLK As KeyValuePair(Of Integer, String)
		Get
			Return AvailableSchoolYearsLK.Where(Function(x) x.Key = ToSchoolYear).FirstOrDefault()
		End Get
		Set(value As KeyValuePair(Of Integer, String))
			ToSchoolYear = value.Key
			Modified = True
		End Set
	End Property

	Public ReadOnly Property AvailableSchoolYearsLK As Dictionary(Of Integer, String)
		Get
			' The list comes from the configured education system and the
			' AllowNotCurrentlyAtSchool setting, and it is rebuilt on every read.
			Return PupilModel.GetSchoolYears(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, ConfigurationModel.EducationSystemEnum), XperiosViewModel.CurrentConfiguration.AllowNotCurrentlyAtSchool, True)
		End Get
	End Property

	Public ReadOnly Property FromSchoolYear_Formatted As String
		Get
			Return FromSchoolYear_SchoolYearLK.Value
		End Get
	End Property

	Public ReadOnly Property ToSchoolYear_Formatted As String
		Get
			Return ToSchoolYear_SchoolYearLK.Value
		End Get
	End Property

	Public ReadOnly Property MediaData_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("MediaData_Label", "Image")
		End Get
	End Property

	Public ReadOnly Property ProspectusItemSubjects_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("ProspectusItemSubjects_ColLabel", "Prospectus Item Subject(s)")
		End Get
	End Property

	Public ReadOnly Property AvailableSubject_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("AvailableSubject_ColLabel", "Avaliable Subject")
		End Get
	End Property

	Public ReadOnly Property DescriptionDetail_ToolTip As String
		Get
			Return XperiosLanguage.GetLanguageString("DescriptionDetail_ToolTip", "Enter Detailed Description.  This is shown on the portal when someone selecte View more detail")
		End Get
	End Property

	Public ReadOnly Property OverrideTranslation_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("OverrideTranslation_Label", "Override the Translation")
		End Get
	End Property

	''' <summary>
	''' Setting the title writes it to the lookup model and, when present, the primary-language
	''' entry, then replaces DescriptionDetail with generated text. For example, "Piano" gives
	''' "A selection of Piano Lessons", and any typed detail is overwritten.
	''' </summary>
	Public Property Title As String
		Get
			Return Me.LKProspectusItemViewModel.Title
		End Get
		Set(value As String)
			Me.LKProspectusItemViewModel.LKProspectusItemModel.Title = value
			' The primary-language entry is updated only when one exists for the configured language.
			If PrimaryProspectusItemLanguageViewModel IsNot Nothing Then PrimaryProspectusItemLanguageViewModel.Title = value
			' DescriptionDetail is built from the Title getter, which reads the lookup view model
			' rather than the value just passed in.
			DescriptionDetail = "A selection of " & Title & " Lessons"
			RaisePropertyChanged("Title")
		End Set
	End Property

	Public ReadOnly Property Title_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("Title", "Title")
		End Get
	End Property

	''' <summary>
	''' The getter tolerates a missing primary-language entry and returns Nothing. The setter writes
	''' to the lookup model and, when present, to that entry.
	''' </summary>
	Public Property DescriptionDetail As String
		Get
			Return PrimaryProspectusItemLanguageViewModel?.DescriptionDetail
		End Get
		Set(value As String)
			Me.LKProspectusItemViewModel.LKProspectusItemModel.DescriptionDetail = value
			If PrimaryProspectusItemLanguageViewModel IsNot Nothing Then PrimaryProspectusItemLanguageViewModel.DescriptionDetail = value
			RaisePropertyChanged("DescriptionDetail")
		End Set
	End Property

	Public ReadOnly Property AdditionalLanguagesList As List(Of ProspectusItemLanguageViewModel)
		Get
			If Me.ProspectusItemLanguageViewModelCollection IsNot Nothing Then
				' Returns every language entry except the configured language, sorted by language
				' description. When there is no collection, an empty list is returned so bindings
				' still receive a list.
				Return Me.ProspectusItemLanguageViewModelCollection.VmList.Where(Function(x) x.Language <> XperiosViewModel.CurrentConfiguration.Language).OrderBy(Function(x) x.Language_LanguageDsc).ToList()
			Else
				Return New List(Of ProspectusItemLanguageViewModel)
			End If
		End Get
	End Property

	Public Property CurrentProspectusItemAdditionalLanguageViewModel As ProspectusItemLanguageViewModel
		Get
			Return m_CurrentProspectusItemAdditionalLanguageViewModel
		End Get
		Set(value As ProspectusItemLanguageViewModel)
			If Me.ChangePropertyValue(m_CurrentProspectusItemAdditionalLanguageViewModel, value, "") Then
				RaisePropertyChanged("CurrentProspectusItemAdditionalLanguageViewModel")
				' Here the toolbar is reached through RootViewModel cast to ContactViewModel,
				' whereas SyncTranslationsRequired uses this class's own ToolbarCoordinator.
				CType(RootViewModel, ContactViewModel).ToolbarCoordinator.RefreshToolbarOnce()
			End If
		End Set
	End Property

	Public ReadOnly Property Subjects_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("ProspectusSubjects_Label", "Manage the Subjects of the Prospectus Item")
		End Get
	End Property

	Public ReadOnly Property DragSubject_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("DragSubject_Label", "Drag Subject from the Available List")
		End Get
	End Property

	Public ReadOnly Property DragSubject_ToolTip As String
		Get
			Return XperiosLanguage.GetLanguageString("DragSubject_ToolTip", "Drag Subject Items off or onto this list")
		End Get
	End Property

	Public ReadOnly Property DragItem_ToolTip As String
		Get
			Return XperiosLanguage.GetLanguageString("SubjectDragItem_ToolTip", "Drag any Items from here over to the list of selected Subjects for this Prospectus Item")
		End Get
	End Property

	Public ReadOnly Property Translations_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("ProspectusTranslations_Label", "Manage the translations of the Prospectus Item name for your additional languages")
		End Get
	End Property

	Public ReadOnly Property StartASAP_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("StartASAP_Label", "Start ASAP")
		End Get
	End Property

	Public ReadOnly Property StartNextHalfTerm_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("StartNextHalfTerm_Label", "Start Next Half Term")
		End Get
	End Property

	Public ReadOnly Property StartNextTerm_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("StartNextTerm_Label", "Start Next Term")
		End Get
	End Property

	Public ReadOnly Property Description_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
		End Get
	End Property

	Public Overrides Sub InitialiseViewModel()
		' Opens on the first tab and notifies ServiceTypeLKFilteredList before the base
		' initialisation runs.
		SelectedTabIndex = 0
		RaisePropertyChanged("ServiceTypeLKFilteredList")
		MyBase.InitialiseViewModel()
	End Sub

	Public Overrides Sub BeforeGetItem()
		MyBase.BeforeGetItem()
		' This runs after the base BeforeGetItem, so the mask set here replaces any value the base
		' assigned.
		IncludeDependantsMask = 3
	End Sub

	Public Overrides Function SetDefaults() As Boolean
		' Defaults are set before the base SetDefaults, whose result is returned as this method's
		' result.
		LinkedToTerms = True
		FromSchoolYear = -9
		ToSchoolYear = -9
		Return MyBase.SetDefaults()
	End Function

	Public Overrides Sub ViewModeChanged()
		MyBase.ViewModeChanged()
		' Each view mode change clears any pending translation sync, which also refreshes the
		' toolbar if the flag was set. Subjects can be dragged only in edit mode.
		SyncTranslationsRequired = False
		If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
			AllowDrag = True
		Else
			AllowDrag = False
		End If
	End Sub
End Class
