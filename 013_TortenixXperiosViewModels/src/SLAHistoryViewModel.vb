' Exposes one SLA history record to the UI by wrapping an SLAHistoryModel held in the base class's
' ItemModelBase and presenting each column as a bindable property. Every value property reads from
' ItemModel. On set, it writes through ChangePropertyValue, raises change notifications, and marks
' the model, this item and, when attached, the parent collection as modified. It then reports the
' old value to PropertyModified. Companion properties surround each value: _Label and _ToolTip try
' user overrides before falling back to language strings, _Visible combines user visibility rules
' with the view mode, _Formatted builds display text, and _IsChecked switches optional values on
' and off.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class SLAHistoryViewModel
	Inherits ListModifyItemBaseViewModel

#Region "Declarations"
	Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
	Private m_PurchaseLK As List(Of LKPurchaseViewModel)
	Private m_SLALK As List(Of LKSLAViewModel)

	Private m_AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
	Private m_ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
	Private m_HireID_HireLK As LKHireViewModel
	Private m_PurchaseID_PurchaseLK As LKPurchaseViewModel
	Private m_SLA_SLALK As LKSLAViewModel

#End Region

#Region "Base Properties"

	''' <summary>
	''' Typed access to the owning collection. The CType cast throws if ParentListCollection holds a
	''' collection of another type, so the setters below only reach it while Me.Attached is True.
	''' </summary>
	Public ReadOnly Property ParentCollection As SLAHistoryViewModelCollection
		Get
			Return CType(ParentListCollection, SLAHistoryViewModelCollection)
		End Get
	End Property

	''' <summary>
	''' Typed view over ItemModelBase. Assigning here replaces the record that every value property
	''' reads and writes. Reading throws if ItemModelBase holds a model of a different type.
	''' </summary>
	Public Property ItemModel As SLAHistoryModel
		Get
			Return CType(ItemModelBase, SLAHistoryModel)
		End Get
		Set(value As SLAHistoryModel)
			ItemModelBase = value
		End Set
	End Property

#End Region

#Region "View Properties"
	<VSEditorAttribute("tblSLAHistory", "AcademicYear")>
	Public Property AcademicYear As Guid?
		Get
			' In design mode a fixed value is returned and ItemModel is never read.
			If Bootstrapper.IsDesignMode() Then Return New Guid("00000000-0000-0000-0000-000000000000")

			If ItemModel IsNot Nothing Then
				Return ItemModel.AcademicYear
			End If
			' With no model loaded, the property reads as having no value.
			Return Nothing
		End Get
		Set(value As Guid?)
			' Without a model the assignment is dropped entirely: no notifications fire and
			' nothing is marked modified.
			If ItemModel Is Nothing Then Return

			' Captured before the write so that PropertyModified receives the previous value, not
			' the new one.
			Dim existingValue = ItemModel.AcademicYear
			' Notifications fire only when ChangePropertyValue returns True. The modified flags
			' below are set on every assignment whatever it returns. _Visible is raised too
			' because its edit-mode answer depends on HasValue.
			If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
				RaisePropertyChanged("AcademicYear")
				RaisePropertyChanged("AcademicYear_Visible")
			End If
			ItemModel.MarkAsModified()
			' The parent collection is flagged only while this item is attached to it. A detached
			' item sets only its own Modified flag.
			If Me.Attached Then
				Me.ParentCollection.Modified = True
			End If
			Me.Modified = True
			PropertyModified("AcademicYear", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property AcademicYear_Label As String
		Get
			Dim strTemp As String = ""
			' When UserGetLabelDsc returns True, the user-defined label it placed in strTemp is
			' shown. Otherwise the language string for the key is used, passing the built-in text
			' alongside it.
			If UserGetLabelDsc("AcademicYear", strTemp) = False Then
				Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			Else
				Return strTemp
			End If
		End Get
	End Property

	Public Property AcademicYear_IsChecked As Boolean
		Get
			' The checkbox state is not stored. It is read back from HasValue each time, so it
			' only changes when the underlying value does.
			Return AcademicYear.HasValue
		End Get
		Set(value As Boolean)
			Dim existingValue = AcademicYear.HasValue
			If value = False Then
				AcademicYear = Nothing
			Else
				AcademicYear = Nothing
			End If
			RaisePropertyChanged("AcademicYear_IsChecked")
			RaisePropertyChanged("AcademicYear_Visible")
			PropertyModified("AcademicYear_IsChecked", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property AcademicYear_Visible As Boolean
		Get
			' User rules win outright: Hide gives False and Show gives True. With Notspecified in
			' edit mode, the field shows only when it has a value, so a null AcademicYear gives
			' False. In any other view mode the Case falls through to the final Return True. Any
			' other enum value hides the field.
			Select Case UserCodeCheckVisibility("AcademicYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = enuViewMode.EditMode Then
						Return Me.AcademicYear.HasValue
					End If
				Case Else : Return False
			End Select
			Return True
		End Get
	End Property

	Public ReadOnly Property AcademicYear_ToolTip As String
		Get
			Dim tt = UserDefinedToolTip("AcademicYear")
			' An empty user tooltip counts as none defined, so the localized tooltip for the key
			' is used instead.
			If tt = "" Then tt = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
			Return tt
		End Get
	End Property

	<VSEditorAttribute("tblSLAHistory", "AcademicYearTerm")>
	Public Property AcademicYearTerm As Guid?
		Get
			If Bootstrapper.IsDesignMode() Then Return New Guid("00000000-0000-0000-0000-000000000000")

			If ItemModel IsNot Nothing Then
				Return ItemModel.AcademicYearTerm
			End If
			Return Nothing
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing Then Return

			Dim existingValue = ItemModel.AcademicYearTerm
			If ChangePropertyValue(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
				RaisePropertyChanged("AcademicYearTerm")
				RaisePropertyChanged("AcademicYearTerm_Visible")
				' The selected lookup property is raised as well, so bindings on it re-read after
				' the key changes.
				RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then
				Me.ParentCollection.Modified = True
			End If
			Me.Modified = True
			PropertyModified("AcademicYearTerm", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property AcademicYearTerm_Label As String
		Get
			Dim strTemp As String = ""
			If UserGetLabelDsc("AcademicYearTerm", strTemp) = False Then
				Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
			Else
				Return strTemp
			End If
		End Get
	End Property

	Public Property AcademicYearTerm_IsChecked As Boolean
		Get
			Return AcademicYearTerm.HasValue
		End Get
		Set(value As Boolean)
			' Recorded before any branch runs, so PropertyModified gets the checked state as it
			' was before this call.
			Dim existingValue = AcademicYearTerm.HasValue
			If value = False Then
				AcademicYearTerm = Nothing
			ElseIf AvailableAcademicYearTermLK.Count = 0 Then
				BaseViewModel.DisplayMessage("Select " & AcademicYearTerm_Label, "No 'Academic Year Terms' found. Please close this form and define at least one 'Academic Year Term' in order to select this option")
			Else
				' Otherwise the first entry of AvailableAcademicYearTermLK becomes the selected
				' lookup item.
				AcademicYearTerm_AcademicYearTermLK = AvailableAcademicYearTermLK(0)
				RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
			End If
			RaisePropertyChanged("AcademicYearTerm_IsChecked")
			RaisePropertyChanged("AcademicYearTerm_Visible")
			PropertyModified("AcademicYearTerm_IsChecked", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property AcademicYearTerm_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYearTerm")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = enuViewMode.EditMode Then
						' Same rule as the other _Visible properties: in edit mode with no user
						' rule, an unset term hides the field.
						Return Me.AcademicYearTerm.HasValue
					End If
				Case Else : Return False
			End Select
			Return True
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_ToolTip As String
		Get
			Dim tt = UserDefinedToolTip("AcademicYearTerm")
			If tt = "" Then tt = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
			Return tt
		End Get
	End Property

	<VSEditorAttribute("tblSLAHistory", "ActivityPlan")>
	Public Property ActivityPlan As Guid?
		Get
			If Bootstrapper.IsDesignMode() Then Return New Guid("00000000-0000-0000-0000-000000000000")

			If ItemModel IsNot Nothing Then
				Return ItemModel.ActivityPlan
			End If
			Return Nothing
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing Then Return

			Dim existingValue = ItemModel.ActivityPlan
			If ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan") Then
				RaisePropertyChanged("ActivityPlan")
				RaisePropertyChanged("ActivityPlan_Visible")
				RaisePropertyChanged("ActivityPlan_ActivityPlanLK")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then
				Me.ParentCollection.Modified = True
			End If
			Me.Modified = True
			PropertyModified("ActivityPlan", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property ActivityPlan_Label As String
		Get
			Dim strTemp As String = ""
			If UserGetLabelDsc("ActivityPlan", strTemp) = False Then
				Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
			Else
				Return strTemp
			End If
		End Get
	End Property

	Public Property ActivityPlan_IsChecked As Boolean
		Get
			Return ActivityPlan.HasValue
		End Get
		Set(value As Boolean)
			Dim existingValue = ActivityPlan.HasValue
			' Only unchecking acts on the value. Checking leaves ActivityPlan as it is, so the
			' checkbox reads back True only if a plan is already set.
			If value = False Then
				ActivityPlan = Nothing
			End If
			RaisePropertyChanged("ActivityPlan_IsChecked")
			RaisePropertyChanged("ActivityPlan_Visible")
			PropertyModified("ActivityPlan_IsChecked", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property ActivityPlan_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = enuViewMode.EditMode Then
						Return Me.ActivityPlan.HasValue
					End If
				Case Else : Return False
			End Select
			Return True
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_ToolTip As String
		Get
			Dim tt = UserDefinedToolTip("ActivityPlan")
			If tt = "" Then tt = XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
			Return tt
		End Get
	End Property

	Public ReadOnly Property Cost_Formatted As String
		Get
			Dim strTemp As String = ""
			If UserGetFormattedValue("Cost", strTemp) = False Then
				' With no user format, {0:c} renders Cost as currency in the current culture. For
				' example, 12.5 under en-GB shows as £12.50.
				Return String.Format("{0:c}", Cost)
			Else
				Return strTemp
			End If
		End Get
	End Property

	<VSEditorAttribute("tblSLAHistory", "Cost")>
	Public Property Cost As Decimal
		Get
			' Design mode returns 1 without reading ItemModel.
			If Bootstrapper.IsDesignMode() Then Return 1

			If ItemModel IsNot Nothing Then
				Return ItemModel.Cost
			End If
			' Return Nothing in a Decimal property yields 0, so a missing model and a zero cost
			' read the same.
			Return Nothing
		End Get
		Set(value As Decimal)
			If ItemModel Is Nothing Then Return

			Dim existingValue = ItemModel.Cost
			If ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
				RaisePropertyChanged("Cost")
				' Cost_Formatted is derived from Cost, so it is refreshed together with it.
				RaisePropertyChanged("Cost_Formatted")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then
				Me.ParentCollection.Modified = True
			End If
			Me.Modified = True
			PropertyModified("Cost", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property Cost_Label As String
		Get
			Dim strTemp As String = ""
			If UserGetLabelDsc("Cost", strTemp) = False Then
				Return XperiosLanguage.GetLanguageString("Cost", "Cost")
			Else
				Return strTemp
			End If
		End Get
	End Property

	Public ReadOnly Property Cost_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Cost")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = enuViewMode.EditMode Then
						' For a Decimal, comparing with Nothing means comparing with 0. In edit
						' mode a cost of 0 hides the field and 12.5 shows it.
						Return Me.Cost <> Nothing
					End If
				Case Else : Return False
			End Select
			Return True
		End Get
	End Property

	Public ReadOnly Property Cost_ToolTip As String
		Get
			Dim tt = UserDefinedToolTip("Cost")
			If tt = "" Then tt = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
			Return tt
		End Get
	End Property

	<VSEditorAttribute("tblSLAHistory", "Duration")>
	Public Property Duration As Integer
		Get
			If Bootstrapper.IsDesignMode() Then Return 1

			If ItemModel IsNot Nothing Then
				Return ItemModel.Duration
			End If
			' Nothing converts to 0 for an Integer, so with no model Duration reads 0.
			Return Nothing
		End Get
		Set(value As Integer)
			If ItemModel Is Nothing Then Return

			Dim existingValue = ItemModel.Duration
			If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then
				RaisePropertyChanged("Duration")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then
				Me.ParentCollection.Modified = True
			End If
			Me.Modified = True
			PropertyModified("Duration", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property Duration_Label As String
		Get
			Dim strTemp As String = ""
			If UserGetLabelDsc("Duration", strTemp) = False Then
				Return XperiosLanguage.GetLanguageString("Duration", "Duration")
			Else
				Return strTemp
			End If
		End Get
	End Property

	Public ReadOnly Property Duration_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Duration")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = enuViewMode.EditMode Then
						' Duration <> Nothing is Duration <> 0, so in edit mode a zero duration
						' hides the field.
						Return Me.Duration <> Nothing
					End If
				Case Else : Return False
			End Select
			Return True
		End Get
	End Property

	Public ReadOnly Property Duration_ToolTip As String
		Get
			Dim tt = UserDefinedToolTip("Duration")
			If tt = "" Then tt = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
			Return tt
		End Get
	End Property

	Public ReadOnly Property FinishDate_Formatted As String
		Get
			Dim strTemp As String = ""
			If UserGetFormattedValue("FinishDate", strTemp) = False Then
				' With no user format and a value present, the date is written as two-digit day,
				' abbreviated month name and two-digit year, using the current UI culture. With no
				' value, strTemp is returned; it starts empty.
				If Me.FinishDate.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", Me.FinishDate)
				Return strTemp
			Else
				Return strTemp
			End If
		End Get
	End Property

	<VSEditorAttribute("tblSLAHistory", "FinishDate")>
	Public Property FinishDate As Date?
		Get
			' Design mode returns a fixed date converted from the string literal, without reading
			' ItemModel.
			If Bootstrapper.IsDesignMode() Then Return "01-Jan-2000"

			If ItemModel IsNot Nothing Then
				Return ItemModel.FinishDate
			End If
			Return Nothing
		End Get
		Set(value As Date?)
			If ItemModel Is Nothing Then Return

			Dim existingValue = ItemModel.FinishDate
			If ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate") Then
				RaisePropertyChanged("FinishDate")
				' _Formatted and _Visible both read FinishDate, so both are refreshed whenever it
				' changes.
				RaisePropertyChanged("FinishDate_Formatted")
				RaisePropertyChanged("FinishDate_Visible")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then
				Me.ParentCollection.Modified = True
			End If
			Me.Modified = True
			PropertyModified("FinishDate", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property FinishDate_Label As String
		Get
			Dim strTemp As String = ""
			If UserGetLabelDsc("FinishDate", strTemp) = False Then
				Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
			Else
				Return strTemp
			End If
		End Get
	End Property

	Public Property FinishDate_IsChecked As Boolean
		Get
			Return FinishDate.HasValue
		End Get
		Set(value As Boolean)
			Dim existingValue = FinishDate.HasValue
			If value = False Then
				FinishDate = Nothing
			Else
				' Checking the box fills in today's date with the time part stripped
				' (Date.Now.Date gives midnight today). The value and the checkbox therefore agree
				' immediately.
				FinishDate = Date.Now.Date
			End If
			RaisePropertyChanged("FinishDate_IsChecked")
			RaisePropertyChanged("FinishDate_Visible")
			PropertyModified("FinishDate_IsChecked", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property FinishDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FinishDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = enuViewMode.EditMode Then
						Return Me.FinishDate.HasValue
					End If
				Case Else : Return False
			End Select
			Return True
		End Get
	End Property

	Public ReadOnly Property FinishDate_ToolTip As String
		Get
			Dim tt = UserDefinedToolTip("FinishDate")
			If tt = "" Then tt = XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
			Return tt
		End Get
	End Property

	<VSEditorAttribute("tblSLAHistory", "HireID")>
	Public Property HireID As Guid?
		Get
			If Bootstrapper.IsDesignMode() Then Return New Guid("00000000-0000-0000-0000-000000000000")

			If ItemModel IsNot Nothing Then
				Return ItemModel.HireID
			End If
			Return Nothing
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing Then Return

			Dim existingValue = ItemModel.HireID
			If ChangePropertyValue(ItemModel.HireID, value, "HireID") Then
				RaisePropertyChanged("HireID")
				RaisePropertyChanged("HireID_Visible")
				RaisePropertyChanged("HireID_HireIDLK")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then
				Me.ParentCollection.Modified = True
			End If
			Me.Modified = True
			PropertyModified("HireID", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property HireID_Label As String
		Get
			Dim strTemp As String = ""
			If UserGetLabelDsc("HireID", strTemp) = False Then
				Return XperiosLanguage.GetLanguageString("HireID", "Hire ID")
			Else
				Return strTemp
			End If
		End Get
	End Property

	Public Property HireID_IsChecked As Boolean
		Get
			Return HireID.HasValue
		End Get
		Set(value As Boolean)
			Dim existingValue = HireID.HasValue
			If value = False Then
				' Only unchecking changes HireID. Checking raises the notifications but leaves the
				' ID as it is.
				HireID = Nothing
			End If
			RaisePropertyChanged("HireID_IsChecked")
			RaisePropertyChanged("HireID_Visible")
			PropertyModified("HireID_IsChecked", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property HireID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = enuViewMode.EditMode Then
						Return Me.HireID.HasValue
					End If
				Case Else : Return False
			End Select
			Return True
		End Get
	End Property

	Public ReadOnly Property HireID_ToolTip As String
		Get
			Dim tt = UserDefinedToolTip("HireID")
			If tt = "" Then tt = XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
			Return tt
		End Get
	End Property

	<VSEditorAttribute("tblSLAHistory", "NoOfSessions")>
	Public Property NoOfSessions As Integer
		Get
			' Design mode returns 1 without reading ItemModel.
			If Bootstrapper.IsDesignMode() Then Return 1

			If ItemModel IsNot Nothing Then
				Return ItemModel.NoOfSessions
			End If
			' Nothing converts to 0 here, so a missing model reads as zero sessions.
			Return Nothing
		End Get
		Set(value As Integer)
			If ItemModel Is Nothing Then Return

			Dim existingValue = ItemModel.NoOfSessions
			If ChangePropertyValue(ItemModel.NoOfSessions, value, "NoOfSessions") Then
				RaisePropertyChanged("NoOfSessions")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then
				Me.ParentCollection.Modified = True
			End If
			Me.Modified = True
			PropertyModified("NoOfSessions", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property NoOfSessions_Label As String
		Get
			Dim strTemp As String = ""
			If UserGetLabelDsc("NoOfSessions", strTemp) = False Then
				Return XperiosLanguage.GetLanguageString("NoOfSessions", "No Of Sessions")
			Else
				Return strTemp
			End If
		End Get
	End Property

	Public ReadOnly Property NoOfSessions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("NoOfSessions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = enuViewMode.EditMode Then
						' Compared against Nothing, which for an Integer is 0. A count of 0 hides
						' the field in edit mode and a count of 3 shows it.
						Return Me.NoOfSessions <> Nothing
					End If
				Case Else : Return False
			End Select
			Return True
		End Get
	End Property

	Public ReadOnly Property NoOfSessions_ToolTip As String
		Get
			Dim tt = UserDefinedToolTip("NoOfSessions")
			If tt = "" Then tt = XperiosLanguage.GetLanguageString("NoOfSessions_ToolTip", "Enter No Of Sessions")
			Return tt
		End Get
	End Property

	<VSEditorAttribute("tblSLAHistory", "PurchaseID")>
	Public Property PurchaseID As Guid?
		Get
			If Bootstrapper.IsDesignMode() Then Return New Guid("00000000-0000-0000-0000-000000000000")

			If ItemModel IsNot Nothing Then
				Return ItemModel.PurchaseID
			End If
			Return Nothing
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing Then Return

			Dim existingValue = ItemModel.PurchaseID
			If ChangePropertyValue(ItemModel.PurchaseID, value, "PurchaseID") Then
				RaisePropertyChanged("PurchaseID")
				RaisePropertyChanged("PurchaseID_Visible")
				RaisePropertyChanged("PurchaseID_PurchaseIDLK")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then
				Me.ParentCollection.Modified = True
			End If
			Me.Modified = True
			PropertyModified("PurchaseID", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property PurchaseID_Label As String
		Get
			Dim strTemp As String = ""
			If UserGetLabelDsc("PurchaseID", strTemp) = False Then
				Return XperiosLanguage.GetLanguageString("PurchaseID", "Purchase ID")
			Else
				Return strTemp
			End If
		End Get
	End Property

	Public Property PurchaseID_IsChecked As Boolean
		Get
			Return PurchaseID.HasValue
		End Get
		Set(value As Boolean)
			Dim existingValue = PurchaseID.HasValue
			If value = False Then
				PurchaseID = Nothing
			ElseIf AvailablePurchaseLK.Count = 0 Then
				BaseViewModel.DisplayMessage("Select " & PurchaseID_Label, "No 'Purchases' found. Please close this form and define at least one 'Purchase' in order to select this option")
			Else
				PurchaseID_PurchaseLK = AvailablePurchaseLK(0)
				RaisePropertyChanged("PurchaseID_PurchaseLK")
			End If
			RaisePropertyChanged("PurchaseID_IsChecked")
			RaisePropertyChanged("PurchaseID_Visible")
			PropertyModified("PurchaseID_IsChecked", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property PurchaseID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PurchaseID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = enuViewMode.EditMode Then
						Return Me.PurchaseID.HasValue
					End If
				Case Else : Return False
			End Select
			Return True
		End Get
	End Property

	Public ReadOnly Property PurchaseID_ToolTip As String
		Get
			Dim tt = UserDefinedToolTip("PurchaseID")
			If tt = "" Then tt = XperiosLanguage.GetLanguageString("PurchaseID_ToolTip", "Enter Purchase ID")
			Return tt
		End Get
	End Property

	<VSEditorAttribute("tblSLAHistory", "Quantity")>
	Public Property Quantity As Integer
		Get
			If Bootstrapper.IsDesignMode() Then Return 1

			If ItemModel IsNot Nothing Then
				Return ItemModel.Quantity
			End If
			' With no model, Quantity reads 0, the Integer value of Nothing.
			Return Nothing
		End Get
		Set(value As Integer)
			If ItemModel Is Nothing Then Return

			Dim existingValue = ItemModel.Quantity
			If ChangePropertyValue(ItemModel.Quantity, value, "Quantity") Then
				RaisePropertyChanged("Quantity")
			End If
			ItemModel.MarkAsModified()
			If Me.Attached Then
				Me.ParentCollection.Modified = True
			End If
			Me.Modified = True
			' Called last, after the model and flags are updated, so handlers see the new state
			' together with the old value.
			PropertyModified("Quantity", existingValue, True)
		End Set
	End Property

	Public ReadOnly Property Quantity_Label As String
		Get
			Dim strTemp As String = ""
			If UserGetLabelDsc("Quantity", strTemp) = False Then
				' Quantity's label follows the same override-then-language lookup as the other
				' fields.
				Return XperiosLanguage.GetLanguageString("Quantity", "Quantity")
			Else
				Return strTemp
			End If
		End Get
	End Property

#End Region

End Class
