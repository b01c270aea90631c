' Wraps one activity plan record for UI binding. Each column is a property that reads from the
' attached ActivityPlanModel, or from LKActivityPlanViewModel when no model is set, and returns a
' fixed value in design mode. Setters write straight into ItemModel and raise change
' notifications. They mark the model, the item and, while Attached, the parent collection as
' modified, then report the old value through PropertyModified. Each column also has _Label,
' _Visible and _ToolTip companions that first ask the user hooks UserGetLabelDsc,
' UserCodeCheckVisibility and UserDefinedToolTip, and fall back to built-in defaults. Nullable
' columns add an _IsChecked flag tied to whether a value is present, and coded or date columns add
' a _Formatted display string.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Partial Public Class ActivityPlanViewModel : Inherits ListModifyItemBaseViewModel
	''' <summary>
	''' Typed reference to the owning collection. The ParentCollection setter keeps it in step with
	''' the base class's ParentListCollection.
	''' </summary>
	Private m_ParentCollection As ActivityPlanViewModelCollection
	''' <summary>
	''' Lists of LK view models, one per related lookup type: service type, activity, group,
	''' academic year, activity rate and teacher.
	''' </summary>
	Private m_ServiceTypeLK As System.Collections.Generic.List(Of LKServiceTypeViewModel)
	Private m_ActivityLK As System.Collections.Generic.List(Of LKActivityViewModel)
	Private m_GroupLK As System.Collections.Generic.List(Of LKGroupViewModel)
	Private m_AcademicYearLK As System.Collections.Generic.List(Of LKAcademicYearViewModel)
	Private m_ActivityRateLK As System.Collections.Generic.List(Of LKActivityRateViewModel)
	Private m_TeacherLK As System.Collections.Generic.List(Of LKTeacherViewModel)


	''' <summary>
	''' Single selected LK entries, named after the nullable ServiceType, Debtor and VenueID columns
	''' declared below.
	''' </summary>
	Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
	Private m_Debtor_DebtorLK As LKDebtorViewModel
	Private m_VenueID_ContactLK As LKContactViewModel

#Region "Parent LKs"
	Private m_Activity_ActivityLK As LKActivityViewModel
	Private m_PupilID_PupilLK As LKPupilViewModel
	Private m_GroupID_GroupLK As LKGroupViewModel
#End Region

	Public Property ParentCollection As ActivityPlanViewModelCollection
		Get
			Return m_ParentCollection
		End Get
		Set(value As ActivityPlanViewModelCollection)
			' The notification and the base ParentListCollection update happen only on an actual
			' change, so base-class list logic always sees the same parent as this typed property.
			If ChangePropertyValue(m_ParentCollection, value, "") Then
				RaisePropertyChanged("ParentCollection")
				MyBase.ParentListCollection = CType(value, IListBaseViewCollection)
			End If
		End Set
	End Property

#Region "Model"
	''' <summary>
	''' Overloads hides the base member with a typed view of ItemModelBase, so both names share one
	''' model instance. CType throws InvalidCastException if the base holds a model of another type.
	''' </summary>
	Public Overloads Property ItemModel() As Tortenix.Models.ActivityPlanModel
		Get
			Return CType(ItemModelBase, Tortenix.Models.ActivityPlanModel)
		End Get
		Set(value As Tortenix.Models.ActivityPlanModel)
			ItemModelBase = value
		End Set
	End Property
#End Region

#Region "Properties"

#Region "ActivityPlan"
	<Core.VSEditor("tblActivityPlan", "ActivityPlan")>
	Public Overloads Property ActivityPlan() As Guid
		Get
			' The design-mode check comes before any model access so a designer can render the
			' view with no model. Otherwise the attached model wins over the lookup row.
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.ActivityPlan
			ElseIf LKActivityPlanViewModel IsNot Nothing Then
				Return LKActivityPlanViewModel.GetValue(Of Guid)("ID")
			End If
		End Get
		Set(value As Guid)
			' The old value is read before the change so PropertyModified can report what the
			' column held before the edit.
			Dim oldVal As Guid = ItemModel.ActivityPlan
			If ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan") Then RaisePropertyChanged("ActivityPlan")
			' These steps run even when ChangePropertyValue reports no change, so assigning the
			' same value still marks the model and the item modified.
			ItemModel.MarkAsModified()
			' The parent collection is flagged only while this item is Attached, which keeps
			' detached items from dirtying a list they are not part of.
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("ActivityPlan", oldVal, True)
		End Set
	End Property

	Public ReadOnly Property ActivityPlan_Label As String
		Get
			Dim labelDesc As String = ""
			' UserGetLabelDsc fills labelDesc by reference when it returns True. Otherwise
			' GetTextString looks up the column key and falls back to the given default text.
			If Not UserGetLabelDsc("ActivityPlan", labelDesc) Then
				labelDesc = GetTextString("ActivityPlan", "Activity Plan")
			End If
			Return labelDesc
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_Visible As Boolean
		Get
			' The user hook decides first. AlwaysHide and AlwaysShow override the view mode, and
			' any unlisted enum value hides the field.
			Select Case UserCodeCheckVisibility("ActivityPlan")
				Case CheckVisibilityEnum.AlwaysHide
					Return False
				Case CheckVisibilityEnum.AlwaysShow
					Return True
				Case CheckVisibilityEnum.Normal
					' For this column the read-only branch and the editable branch both return
					' True, so Normal always shows it, even with an empty key.
					If ViewMode = ViewModeEnum.ReadOnly Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_ToolTip() As String
		Get
			' A hook that returns an empty string means no custom tooltip, so the built-in prompt
			' is used.
			Dim toolTip As String = UserDefinedToolTip("ActivityPlan")
			If toolTip = "" Then toolTip = "Enter ActivityPlan"
			Return toolTip
		End Get
	End Property
#End Region

#Region "ActivityPlanDsc"
	<Core.VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
	Public Overloads Property ActivityPlanDsc() As String
		Get
			If Bootstrapper.isDesignMode Then Return "(ActivityPlanDsc Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.ActivityPlanDsc
			ElseIf LKActivityPlanViewModel IsNot Nothing Then
				Return LKActivityPlanViewModel.GetValue(Of String)("ActivityPlanDsc")
			End If
		End Get
		Set(value As String)
			' A Nothing value is dropped entirely: the model stays unchanged, no event fires and
			' nothing is flagged modified.
			If value IsNot Nothing Then
				Dim oldVal As String = ItemModel.ActivityPlanDsc
				If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then RaisePropertyChanged("ActivityPlanDsc")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("ActivityPlanDsc", oldVal, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ActivityPlanDsc_Label As String
		Get
			Dim labelDesc As String = ""
			If Not UserGetLabelDsc("ActivityPlanDsc", labelDesc) Then
				' The default text is the same as ActivityPlan's label, so both fields read
				' "Activity Plan" unless a hook or text entry tells them apart.
				labelDesc = GetTextString("ActivityPlanDsc", "Activity Plan")
			End If
			Return labelDesc
		End Get
	End Property

	Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlanDsc")
				Case CheckVisibilityEnum.AlwaysHide
					Return False
				Case CheckVisibilityEnum.AlwaysShow
					Return True
				Case CheckVisibilityEnum.Normal
					' In read-only mode an empty description is hidden. VB string "=" treats
					' Nothing as equal to "", so a Nothing value is hidden too.
					If ViewMode = ViewModeEnum.ReadOnly Then
						If ActivityPlanDsc = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityPlanDsc_ToolTip() As String
		Get
			Dim toolTip As String = UserDefinedToolTip("ActivityPlanDsc")
			If toolTip = "" Then toolTip = "Enter ActivityPlanDsc"
			Return toolTip
		End Get
	End Property
#End Region

#Region "ActivityPlanType"

	Public ReadOnly Property ActivityPlanType_Formatted() As String
		Get
			Dim formatted As String = ""

			' Unless a user hook supplies the text, the one-letter code is mapped to a display
			' word. For example, "L" gives "Lesson", while an unknown code such as "X" or Nothing
			' gives "".
			If Not UserGetFormattedValue("ActivityPlanType", formatted) Then
				If ActivityPlanType Is Nothing Then
					formatted = ""
				Else
					Select Case ActivityPlanType
						Case "A"
							formatted = "Allowance"
						Case "L"
							formatted = "Lesson"
						Case "M"
							formatted = "Misc"
						Case Else
							formatted = ""
					End Select
				End If
			End If
			Return formatted
		End Get

	End Property

	<Core.VSEditor("tblActivityPlan", "ActivityPlanType", MaxLength:=1)>
	Public Overloads Property ActivityPlanType() As String
		Get
			If Bootstrapper.isDesignMode Then Return "A"
			If ItemModel IsNot Nothing Then
				Return ItemModel.ActivityPlanType
			ElseIf LKActivityPlanViewModel IsNot Nothing Then
				Return LKActivityPlanViewModel.GetValue(Of String)("ActivityPlanType")
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				Dim oldVal As String = ItemModel.ActivityPlanType
				' The _Formatted notification is raised alongside the raw one so that bound
				' display text refreshes whenever the code changes.
				If ChangePropertyValue(ItemModel.ActivityPlanType, value, "ActivityPlanType") Then
					RaisePropertyChanged("ActivityPlanType")
					RaisePropertyChanged("ActivityPlanType_Formatted")
				End If
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("ActivityPlanType", oldVal, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ActivityPlanType_Label As String
		Get
			Dim labelDesc As String = ""
			If Not UserGetLabelDsc("ActivityPlanType", labelDesc) Then
				labelDesc = GetTextString("ActivityPlanType", "Activity Plan Type")
			End If
			Return labelDesc
		End Get
	End Property

	Public ReadOnly Property ActivityPlanType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlanType")
				Case CheckVisibilityEnum.AlwaysHide
					Return False
				Case CheckVisibilityEnum.AlwaysShow
					Return True
				Case CheckVisibilityEnum.Normal
					If ViewMode = ViewModeEnum.ReadOnly Then
						' As with the description, a Nothing or empty code counts as blank and
						' hides the field in read-only mode.
						If ActivityPlanType = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityPlanType_ToolTip() As String
		Get
			Dim toolTip As String = UserDefinedToolTip("ActivityPlanType")
			If toolTip = "" Then toolTip = "Activity Plan Type"
			Return toolTip
		End Get
	End Property
#End Region

#Region "ServiceType"
	<Core.VSEditor("tblActivityPlan", "ServiceType")>
	Public Overloads Property ServiceType() As System.Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				' A model value without HasValue comes back as Nothing, so callers see the same
				' empty result as from an empty lookup column.
				If ItemModel.ServiceType.HasValue Then
					Return ItemModel.ServiceType
				Else
					Return Nothing
				End If
			ElseIf LKActivityPlanViewModel IsNot Nothing Then
				Return LKActivityPlanViewModel.GetValue(Of System.Nullable(Of Guid))("ServiceType")
			End If
		End Get
		Set(value As System.Nullable(Of Guid))
			' Nothing is accepted here, unlike the string setters, because clearing the column is
			' how ServiceType_IsChecked unchecks it.
			Dim oldVal As System.Nullable(Of Guid) = ItemModel.ServiceType
			If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then RaisePropertyChanged("ServiceType")
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("ServiceType", oldVal, True)
		End Set
	End Property

	Public ReadOnly Property ServiceType_Label As String
		Get
			Dim labelDesc As String = ""
			If Not UserGetLabelDsc("ServiceType", labelDesc) Then
				labelDesc = GetTextString("ServiceType", "Service Type")
			End If
			Return labelDesc
		End Get
	End Property

	Public Overloads Property ServiceType_IsChecked As Boolean
		Get
			' No separate flag is stored: the check state is derived on each read from whether
			' ServiceType holds a value.
			Dim oldVal As Boolean = ServiceType.HasValue
			Return oldVal
		End Get
		Set(value As Boolean)
			Dim oldVal As Boolean = ServiceType.HasValue
			' Unchecking goes through the ServiceType setter, so the model, item and parent get
			' flagged and notified there.
			If Not value Then
				ServiceType = Nothing
			Else
				' With no service types available, a message is shown and ServiceType stays empty,
				' so the getter still reads False after the notifications below.
				If AvailableServiceTypeLK.Count = 0 Then
					DisplayMessage("Select " & ServiceType_Label, "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
				Else
					' The first available lookup entry becomes the default selection when the box
					' is checked.
					ServiceType_ServiceTypeLK = AvailableServiceTypeLK(0)
					RaisePropertyChanged("ServiceType_ServiceTypeLK")
				End If
			End If
			' These notifications fire on every path so a bound check box resyncs to the real
			' HasValue. For example, it flips back to unchecked when the lookup list was empty.
			RaisePropertyChanged("ServiceType_IsChecked")
			RaisePropertyChanged("ServiceType_Visible")
			PropertyModified("ServiceType_IsChecked", oldVal, True)
		End Set
	End Property

	Public ReadOnly Property ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType")
				Case CheckVisibilityEnum.AlwaysHide
					Return False
				Case CheckVisibilityEnum.AlwaysShow
					Return True
				Case CheckVisibilityEnum.Normal
					If ViewMode = ViewModeEnum.ReadOnly Then
						' In read-only mode an unset service type hides the field. In edit mode it
						' stays visible so the user can fill it in.
						If ServiceType Is Nothing Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ServiceType_ToolTip() As String
		Get
			Dim toolTip As String = UserDefinedToolTip("ServiceType")
			If toolTip = "" Then toolTip = "Enter ServiceType"
			Return toolTip
		End Get
	End Property
#End Region

#Region "Debtor"
	<Core.VSEditor("tblActivityPlan", "Debtor")>
	Public Overloads Property Debtor() As System.Nullable(Of Guid)
		Get
			' The same model-then-lookup order as ServiceType applies, with a fixed value returned
			' in design mode.
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.Debtor.HasValue Then
					Return ItemModel.Debtor
				Else
					Return Nothing
				End If
			ElseIf LKActivityPlanViewModel IsNot Nothing Then
				Return LKActivityPlanViewModel.GetValue(Of System.Nullable(Of Guid))("Debtor")
			End If
		End Get
		Set(value As System.Nullable(Of Guid))
			Dim oldVal As System.Nullable(Of Guid) = ItemModel.Debtor
			If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then RaisePropertyChanged("Debtor")
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("Debtor", oldVal, True)
		End Set
	End Property

	Public ReadOnly Property Debtor_Label As String
		Get
			Dim labelDesc As String = ""
			If Not UserGetLabelDsc("Debtor", labelDesc) Then
				labelDesc = GetTextString("Debtor", "Debtor")
			End If
			Return labelDesc
		End Get
	End Property

	Public Overloads Property Debtor_IsChecked As Boolean
		Get
			Dim oldVal As Boolean = Debtor.HasValue
			Return oldVal
		End Get
		Set(value As Boolean)
			Dim oldVal As Boolean = Debtor.HasValue
			' Only unchecking acts on the value. Checking assigns no debtor, so Debtor_IsChecked
			' reads False again until Debtor gets a value some other way.
			If Not value Then
				Debtor = Nothing
			Else
			End If
			RaisePropertyChanged("Debtor_IsChecked")
			RaisePropertyChanged("Debtor_Visible")
			PropertyModified("Debtor_IsChecked", oldVal, True)
		End Set
	End Property

	Public ReadOnly Property Debtor_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor")
				Case CheckVisibilityEnum.AlwaysHide
					Return False
				Case CheckVisibilityEnum.AlwaysShow
					Return True
				Case CheckVisibilityEnum.Normal
					If ViewMode = ViewModeEnum.ReadOnly Then
						' A missing debtor is hidden only in read-only mode.
						If Debtor Is Nothing Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Debtor_ToolTip() As String
		Get
			Dim toolTip As String = UserDefinedToolTip("Debtor")
			If toolTip = "" Then toolTip = "Enter Debtor"
			Return toolTip
		End Get
	End Property
#End Region

#Region "VenueID"
	<Core.VSEditor("tblActivityPlan", "VenueID")>
	Public Overloads Property VenueID() As System.Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				If ItemModel.VenueID.HasValue Then
					Return ItemModel.VenueID
				Else
					Return Nothing
				End If
			ElseIf LKActivityPlanViewModel IsNot Nothing Then
				Return LKActivityPlanViewModel.GetValue(Of System.Nullable(Of Guid))("VenueID")
			End If
		End Get
		Set(value As System.Nullable(Of Guid))
			Dim oldVal As System.Nullable(Of Guid) = ItemModel.VenueID
			If ChangePropertyValue(ItemModel.VenueID, value, "VenueID") Then RaisePropertyChanged("VenueID")
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("VenueID", oldVal, True)
		End Set
	End Property

	Public ReadOnly Property VenueID_Label As String
		Get
			Dim labelDesc As String = ""
			If Not UserGetLabelDsc("VenueID", labelDesc) Then
				labelDesc = GetTextString("VenueID", "Venue ID")
			End If
			Return labelDesc
		End Get
	End Property

	Public Overloads Property VenueID_IsChecked As Boolean
		Get
			Dim oldVal As Boolean = VenueID.HasValue
			Return oldVal
		End Get
		Set(value As Boolean)
			Dim oldVal As Boolean = VenueID.HasValue
			' As with Debtor_IsChecked, checking leaves VenueID unchanged, so the flag stays False
			' until a venue is set.
			If Not value Then
				VenueID = Nothing
			Else
			End If
			RaisePropertyChanged("VenueID_IsChecked")
			RaisePropertyChanged("VenueID_Visible")
			PropertyModified("VenueID_IsChecked", oldVal, True)
		End Set
	End Property

	Public ReadOnly Property VenueID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VenueID")
				Case CheckVisibilityEnum.AlwaysHide
					Return False
				Case CheckVisibilityEnum.AlwaysShow
					Return True
				Case CheckVisibilityEnum.Normal
					If ViewMode = ViewModeEnum.ReadOnly Then
						If VenueID Is Nothing Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property VenueID_ToolTip() As String
		Get
			Dim toolTip As String = UserDefinedToolTip("VenueID")
			If toolTip = "" Then toolTip = "Enter VenueID"
			Return toolTip
		End Get
	End Property
#End Region

#Region "StartDate"

	Public ReadOnly Property StartDate_Formatted() As String
		Get
			Dim formatted As String = ""

			If Not UserGetFormattedValue("StartDate", formatted) Then
				' The pattern gives a two-digit day, the month abbreviation from the current UI
				' culture and a two-digit year. The month text therefore changes with the user's
				' language, and a user hook can replace the whole string.
				formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
			End If

			Return formatted
		End Get

	End Property

	<Core.VSEditor("tblActivityPlan", "StartDate")>
	Public Overloads Property StartDate() As Date
		Get
			' The design-mode value is parsed from a string by CType, which follows the current
			' culture's date rules.
			If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date)
			If ItemModel IsNot Nothing Then
				Return ItemModel.StartDate
			ElseIf LKActivityPlanViewModel IsNot Nothing Then
				Return LKActivityPlanViewModel.GetValue(Of Date)("StartDate")
			End If
		End Get
		Set(value As Date)
			Dim oldVal As Date = ItemModel.StartDate
			If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
				RaisePropertyChanged("StartDate")
				RaisePropertyChanged("StartDate_Formatted")
			End If
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("StartDate", oldVal, True)
		End Set
	End Property

	Public ReadOnly Property StartDate_Label As String
		Get
			Dim labelDesc As String = ""
			If Not UserGetLabelDsc("StartDate", labelDesc) Then
				labelDesc = GetTextString("StartDate", "Start Date")
			End If
			Return labelDesc
		End Get
	End Property

	Public ReadOnly Property StartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartDate")
				Case CheckVisibilityEnum.AlwaysHide
					Return False
				Case CheckVisibilityEnum.AlwaysShow
					Return True
				Case CheckVisibilityEnum.Normal
					If ViewMode = ViewModeEnum.ReadOnly Then
						' CType(Nothing, DateTime) is the default DateTime value, treated here as
						' an unset start date and hidden in read-only mode.
						If StartDate = CType(Nothing, DateTime) Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property StartDate_ToolTip() As String
		Get
			Dim toolTip As String = UserDefinedToolTip("StartDate")
			If toolTip = "" Then toolTip = "Enter StartDate"
			Return toolTip
		End Get
	End Property
#End Region

#Region "EndDate"

	Public ReadOnly Property EndDate_Formatted() As String
		Get
			Dim formatted As String = ""

			If Not UserGetFormattedValue("EndDate", formatted) Then
				' A missing end date formats as an empty string, not the pattern applied to a
				' default date.
				If EndDate.HasValue Then
					formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate.Value)
				End If
			End If

			Return formatted
		End Get

	End Property

	<Core.VSEditor("tblActivityPlan", "EndDate")>
	Public Overloads Property EndDate() As System.Nullable(Of Date)
		Get
			' The Date returned in design mode is widened to Nullable(Of Date) to match the
			' property type.
			If Bootstrapper.isDesignMode Then Return CType("01-Jan-2000", Date)
			If ItemModel IsNot Nothing Then
				If ItemModel.EndDate.HasValue Then
					Return ItemModel.EndDate
				Else
					Return Nothing
				End If
			ElseIf LKActivityPlanViewModel IsNot Nothing Then
				Return LKActivityPlanViewModel.GetValue(Of System.Nullable(Of Date))("EndDate")
			End If
		End Get
		Set(value As System.Nullable(Of Date))
			Dim oldVal As System.Nullable(Of Date) = ItemModel.EndDate
			If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
				RaisePropertyChanged("EndDate")
				RaisePropertyChanged("EndDate_Formatted")
			End If
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified("EndDate", oldVal, True)
		End Set
	End Property

	Public ReadOnly Property EndDate_Label As String
		Get
			Dim labelDesc As String = ""
			If Not UserGetLabelDsc("EndDate", labelDesc) Then
				labelDesc = GetTextString("EndDate", "End Date")
			End If
			Return labelDesc
		End Get
	End Property

	Public Overloads Property EndDate_IsChecked As Boolean
		Get
			Dim oldVal As Boolean = EndDate.HasValue
			Return oldVal
		End Get
		Set(value As Boolean)
			Dim oldVal As Boolean = EndDate.HasValue
			If Not value Then
				' Clearing goes through the EndDate setter, which flags the model and raises
				' EndDate_Formatted.
				EndDate = Nothing
			Else
				' Unlike Debtor and VenueID, checking the box gives EndDate a value: today's date
				' on the local clock with the time part removed. The getter then reads True at
				' once.
				EndDate = Date.Now.Date
			End If
			RaisePropertyChanged("EndDate_IsChecked")
			RaisePropertyChanged("EndDate_Visible")
			PropertyModified("EndDate_IsChecked", oldVal, True)
		End Set
	End Property

	Public ReadOnly Property EndDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EndDate")
				Case CheckVisibilityEnum.AlwaysHide
					Return False
				Case CheckVisibilityEnum.AlwaysShow
					Return True
				Case CheckVisibilityEnum.Normal
					If ViewMode = ViewModeEnum.ReadOnly Then
						' In read-only mode an open-ended plan, one with no end date, hides the
						' field.
						If EndDate Is Nothing Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property EndDate_ToolTip() As String
		Get
			Dim toolTip As String = UserDefinedToolTip("EndDate")
			If toolTip = "" Then toolTip = "Enter EndDate"
			Return toolTip
		End Get
	End Property
#End Region

#End Region

	Private ActivityPlanYearsLoaded As Boolean

End Class
