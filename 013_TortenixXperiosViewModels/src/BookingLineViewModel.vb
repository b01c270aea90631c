' Presents one booking line model to a bound UI by wrapping each column in a value property with
' Label, ToolTip and Visible companions, plus IsChecked for the Guid? columns. Values live on the
' BookingLineModel held in the base ItemModelBase. Each setter passes the new value through
' ChangePropertyValue and raises notifications for the value and any companions that depend on it.
' It then marks the model and this item modified, flags the owning BookingLineViewModelCollection
' when attached, and reports the old value to PropertyModified. Labels, tooltips, formatted text
' and visibility first ask user hooks and fall back to XperiosLanguage strings or view-mode rules
' only when the hook supplies nothing.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel
	Inherits ListModifyItemBaseViewModel

	Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
	Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
	Private m_BursaryLK As List(Of LKBursaryViewModel)
	Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
	Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
	Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
	Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
	Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
	Private m_SubjectLK As List(Of LKSubjectViewModel)
	Private m_VATCodeLK As List(Of LKVATCodeViewModel)
	Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
	Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
	Private m_AuditionTimeSlot_AuditionTimeSlotLK As LKAuditionTimeSlotViewModel
	Private m_Bursary1_BursaryLK As LKBursaryViewModel
	Private m_Bursary2_BursaryLK As LKBursaryViewModel
	Private m_ExamCentre_ExamBoardCentreLK As LKExamBoardCentreViewModel
	Private m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
	Private m_ExamSessionTimeSlot_ExamSessionTimeSlotLK As LKExamSessionTimeSlotViewModel
	Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
	Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
	Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
	Private m_Subject_SubjectLK As LKSubjectViewModel
	Private m_TransferedFrom_TuitionApplicantLK As LKTuitionApplicantViewModel
	Private m_VATCode_VATCodeLK As LKVATCodeViewModel
	''' <summary>
	''' DirectCast leaves Nothing as Nothing but throws InvalidCastException if ParentListCollection
	''' holds another collection type; the setters below only use this when Attached is true.
	''' </summary>
	Public ReadOnly Property ParentCollection As BookingLineViewModelCollection
		Get
			Return DirectCast(Me.ParentListCollection, BookingLineViewModelCollection)
		End Get
	End Property

	''' <summary>
	''' Shadows hides the base member of the same name, while storing through ItemModelBase keeps
	''' base-class logic working on the same model; the getter throws InvalidCastException if the
	''' base holds a model of another type.
	''' </summary>
	Public Shadows Property ItemModel As BookingLineModel
		Get
			Return DirectCast(MyBase.ItemModelBase, BookingLineModel)
		End Get
		Set(value As BookingLineModel)
			MyBase.ItemModelBase = value
		End Set
	End Property

	<VSEditor("tblBookingLine", "AcademicYear")>
	Public Property AcademicYear As Guid?
		Get
			' In design mode a fixed Guid is returned so a designer has a value to show without
			' any model being loaded.
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If

			' With no model, or with an empty model value, the result is Nothing; the inner check
			' returns the same Nothing it tested, so both branches only pass the model value
			' through.
			If Me.ItemModel Is Nothing = False Then
				If Me.ItemModel.AcademicYear Is Nothing = False Then
					Return Me.ItemModel.AcademicYear
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' With no model the assignment is dropped silently: no notification is raised, nothing
			' is marked modified and PropertyModified is not called.
			If Me.ItemModel Is Nothing = False Then
				' Captured before ChangePropertyValue updates the model, so PropertyModified
				' receives the prior value rather than the new one.
				Dim currentValue = Me.ItemModel.AcademicYear

				' Notifications go out only when ChangePropertyValue reports a change; Visible and
				' the selected lookup entry are refreshed too because both are read from
				' AcademicYear.
				If Me.ChangePropertyValue(Me.ItemModel.AcademicYear, value, "AcademicYear") = True Then
					Me.RaisePropertyChanged("AcademicYear")
					Me.RaisePropertyChanged("AcademicYear_Visible")
					Me.RaisePropertyChanged("AcademicYear_AcademicYearLK")
				End If

				' This runs even when the value was unchanged, so assigning the current value
				' again still marks the model, this item and an attached parent collection as
				' modified.
				Me.ItemModel.MarkAsModified()

				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If

				Modified = True
				Me.PropertyModified("AcademicYear", currentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property AcademicYear_Label As String
		Get
			Dim label As String = ""
			' When the UserGetLabelDsc hook returns False, the text comes from XperiosLanguage
			' using the property name as key and an English default.
			If Me.UserGetLabelDsc("AcademicYear", label) = False Then
				label = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			End If

			Return label
		End Get
	End Property

	Public Property AcademicYear_IsChecked As Boolean
		Get
			' Checked simply means the key currently holds a value; there is no separate stored
			' flag.
			Return (AcademicYear.HasValue = True)
		End Get
		Set(value As Boolean)
			' The checked state before the change is kept so PropertyModified can report the old
			' Boolean.
			Dim currentValue As Boolean = (AcademicYear.HasValue = True)

			If value = False Then
				' Clearing goes through the AcademicYear setter, so its own notifications,
				' modified flags and PropertyModified call all fire as well.
				AcademicYear = Nothing
			Else
				' Example: with zero available entries the message is shown and AcademicYear stays
				' Nothing, so once the notifications below are raised a bound checkbox re-reads
				' IsChecked as False and unchecks itself.
				If AvailableAcademicYearLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & Me.AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
				Else
					' Checking selects the first entry of AvailableAcademicYearLK, so the list
					' order decides the default academic year.
					AcademicYear_AcademicYearLK = AvailableAcademicYearLK(0)
					Me.RaisePropertyChanged("AcademicYear_AcademicYearLK")
				End If
			End If

			' Raised whatever the outcome, so bound controls always re-read both the checked state
			' and visibility.
			Me.RaisePropertyChanged("AcademicYear_IsChecked")
			Me.RaisePropertyChanged("AcademicYear_Visible")
			Me.PropertyModified("AcademicYear_IsChecked", currentValue, True)
		End Set
	End Property

	Public ReadOnly Property AcademicYear_Visible As Boolean
		Get
			' Hide gives False and Show gives True; Notspecified falls through to the view-mode
			' rules, and any other value hides the field.
			Select Case Me.UserCodeCheckVisibility("AcademicYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Core.TortenixCoreEnums.ViewModeEnum.Add
							' Example: in Add mode with AcademicYear empty the field is hidden;
							' once a year is chosen it shows, and in every other view mode it
							' always shows.
							If AcademicYear.HasValue = False Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property AcademicYear_ToolTip As String
		Get
			' An empty result from the user hook falls back to the language string; in Visual
			' Basic a Nothing string also compares equal to "", so Nothing falls back too.
			Dim res = UserDefinedToolTip("AcademicYear")
			If res = "" Then
				res = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
			End If

			Return res
		End Get
	End Property

	<VSEditor("tblBookingLine", "ActivityCode", MaxLength:=30)>
	Public Property ActivityCode As String
		Get
			' Design mode returns placeholder text in place of reading the model.
			If Bootstrapper.IsDesignMode Then
				Return "(ActivityCode Value)"
			Else
				If Me.ItemModel Is Nothing = False Then
					Return Me.ItemModel.ActivityCode
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			' A Nothing value is ignored entirely and leaves the model untouched, while "" passes
			' through; clearing the text therefore means assigning "".
			If value Is Nothing = False Then
				If Me.ItemModel Is Nothing = False Then
					Dim currentValue = Me.ItemModel.ActivityCode

					' Only ActivityCode itself is raised here; no companion property is notified.
					If Me.ChangePropertyValue(Me.ItemModel.ActivityCode, value, "ActivityCode") = True Then
						Me.RaisePropertyChanged("ActivityCode")
					End If

					Me.ItemModel.MarkAsModified()

					If Me.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Modified = True
					Me.PropertyModified("ActivityCode", currentValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property ActivityCode_Label As String
		Get
			Dim label As String = ""
			If Me.UserGetLabelDsc("ActivityCode", label) = False Then
				label = XperiosLanguage.GetLanguageString("ActivityCode", "Activity Code")
			End If

			Return label
		End Get
	End Property

	Public ReadOnly Property ActivityCode_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ActivityCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Core.TortenixCoreEnums.ViewModeEnum.Add
							' String = "" in Visual Basic is also true for Nothing, so in Add mode
							' a code that is either Nothing or "" is hidden, while "A1" is shown.
							If Me.ActivityCode = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityCode_ToolTip As String
		Get
			Dim res = UserDefinedToolTip("ActivityCode")
			If res = "" Then
				res = XperiosLanguage.GetLanguageString("ActivityCode_ToolTip", "Enter Activity Code")
			End If

			Return res
		End Get
	End Property

	<VSEditor("tblBookingLine", "ActivityDsc", MaxLength:=100)>
	Public Property ActivityDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ActivityDsc Value)"
			Else
				If Me.ItemModel Is Nothing = False Then
					Return Me.ItemModel.ActivityDsc
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			' Same rule as the other text columns: Nothing is ignored and only a non-Nothing
			' string, including "", reaches the model.
			If value Is Nothing = False Then
				If Me.ItemModel Is Nothing = False Then
					Dim currentValue = Me.ItemModel.ActivityDsc

					' No Visible notification is raised here, so ActivityDsc_Visible is only
					' re-read when a binding asks for it for some other reason.
					If Me.ChangePropertyValue(Me.ItemModel.ActivityDsc, value, "ActivityDsc") = True Then
						Me.RaisePropertyChanged("ActivityDsc")
					End If

					Me.ItemModel.MarkAsModified()

					If Me.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Modified = True
					Me.PropertyModified("ActivityDsc", currentValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property ActivityDsc_Label As String
		Get
			Dim label As String = ""
			If Me.UserGetLabelDsc("ActivityDsc", label) = False Then
				label = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
			End If

			Return label
		End Get
	End Property

	Public ReadOnly Property ActivityDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ActivityDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Core.TortenixCoreEnums.ViewModeEnum.Add
							' Example: in Add mode an empty or Nothing description hides the
							' field, and any text makes it visible.
							If Me.ActivityDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityDsc_ToolTip As String
		Get
			Dim res = UserDefinedToolTip("ActivityDsc")
			If res = "" Then
				res = XperiosLanguage.GetLanguageString("ActivityDsc_ToolTip", "Enter Activity")
			End If

			Return res
		End Get
	End Property

	<VSEditor("tblBookingLine", "ActivityID")>
	Public Property ActivityID As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If

			If Me.ItemModel Is Nothing = False Then
				If Me.ItemModel.ActivityID Is Nothing = False Then
					Return Me.ItemModel.ActivityID
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If Me.ItemModel Is Nothing = False Then
				Dim currentValue = Me.ItemModel.ActivityID

				' Visible is refreshed along with the value; this column has no selected lookup
				' entry to raise.
				If Me.ChangePropertyValue(Me.ItemModel.ActivityID, value, "ActivityID") = True Then
					Me.RaisePropertyChanged("ActivityID")
					Me.RaisePropertyChanged("ActivityID_Visible")
				End If

				Me.ItemModel.MarkAsModified()

				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If

				Modified = True
				Me.PropertyModified("ActivityID", currentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ActivityID_Label As String
		Get
			Dim label As String = ""
			If Me.UserGetLabelDsc("ActivityID", label) = False Then
				label = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
			End If

			Return label
		End Get
	End Property

	Public Property ActivityID_IsChecked As Boolean
		Get
			Return (ActivityID.HasValue = True)
		End Get
		Set(value As Boolean)
			' Unlike the other IsChecked setters, checking ActivityID assigns nothing, so
			' ActivityID stays empty and IsChecked reads False again after the notifications
			' below; only unchecking changes data.
			Dim currentValue As Boolean = (ActivityID.HasValue = True)

			If value = False Then
				ActivityID = Nothing
			End If

			Me.RaisePropertyChanged("ActivityID_IsChecked")
			Me.RaisePropertyChanged("ActivityID_Visible")
			Me.PropertyModified("ActivityID_IsChecked", currentValue, True)
		End Set
	End Property

	Public ReadOnly Property ActivityID_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ActivityID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Core.TortenixCoreEnums.ViewModeEnum.Add
							' In Add mode the field shows only once ActivityID has a value; in
							' other modes it always shows.
							If Me.ActivityID.HasValue = False Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityID_ToolTip As String
		Get
			Dim res = UserDefinedToolTip("ActivityID")
			If res = "" Then
				res = XperiosLanguage.GetLanguageString("ActivityID_ToolTip", "Enter Activity ID")
			End If

			Return res
		End Get
	End Property

	<VSEditor("tblBookingLine", "ActivityRate")>
	Public Property ActivityRate As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If

			If Me.ItemModel Is Nothing = False Then
				If Me.ItemModel.ActivityRate Is Nothing = False Then
					Return Me.ItemModel.ActivityRate
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If Me.ItemModel Is Nothing = False Then
				Dim currentValue = Me.ItemModel.ActivityRate

				' The selected ActivityRate lookup entry is raised as well, because it is read
				' from the same key.
				If Me.ChangePropertyValue(Me.ItemModel.ActivityRate, value, "ActivityRate") = True Then
					Me.RaisePropertyChanged("ActivityRate")
					Me.RaisePropertyChanged("ActivityRate_Visible")
					Me.RaisePropertyChanged("ActivityRate_ActivityRateLK")
				End If

				Me.ItemModel.MarkAsModified()

				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If

				Modified = True
				Me.PropertyModified("ActivityRate", currentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ActivityRate_Label As String
		Get
			Dim label As String = ""
			If Me.UserGetLabelDsc("ActivityRate", label) = False Then
				label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
			End If

			Return label
		End Get
	End Property

	Public Property ActivityRate_IsChecked As Boolean
		Get
			Return (ActivityRate.HasValue = True)
		End Get
		Set(value As Boolean)
			Dim currentValue As Boolean = (ActivityRate.HasValue = True)

			If value = False Then
				ActivityRate = Nothing
			Else
				' Example: with no activity rates available the message is shown, ActivityRate
				' stays Nothing and the checkbox reverts to unchecked after the notifications.
				If AvailableActivityRateLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & Me.ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
				Else
					' The first entry of AvailableActivityRateLK becomes the default rate when the
					' box is ticked.
					ActivityRate_ActivityRateLK = AvailableActivityRateLK(0)
					Me.RaisePropertyChanged("ActivityRate_ActivityRateLK")
				End If
			End If

			Me.RaisePropertyChanged("ActivityRate_IsChecked")
			Me.RaisePropertyChanged("ActivityRate_Visible")
			Me.PropertyModified("ActivityRate_IsChecked", currentValue, True)
		End Set
	End Property

	Public ReadOnly Property ActivityRate_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ActivityRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Core.TortenixCoreEnums.ViewModeEnum.Add
							' Example: in Add mode a rate-less line hides the field; in Edit or
							' any other mode it shows regardless.
							If ActivityRate.HasValue = False Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityRate_ToolTip As String
		Get
			Dim res = UserDefinedToolTip("ActivityRate")
			If res = "" Then
				res = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
			End If

			Return res
		End Get
	End Property

	<VSEditor("tblBookingLine", "AdditionalInformationForm")>
	Public Property AdditionalInformationForm As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If

			If Me.ItemModel Is Nothing = False Then
				If Me.ItemModel.AdditionalInformationForm Is Nothing = False Then
					Return Me.ItemModel.AdditionalInformationForm
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If Me.ItemModel Is Nothing = False Then
				Dim currentValue = Me.ItemModel.AdditionalInformationForm

				' The form lookup is raised under the name
				' AdditionalInformationForm_TortenixFormLK, matching the lookup property assigned
				' in AdditionalInformationForm_IsChecked.
				If Me.ChangePropertyValue(Me.ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") = True Then
					Me.RaisePropertyChanged("AdditionalInformationForm")
					Me.RaisePropertyChanged("AdditionalInformationForm_Visible")
					Me.RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
				End If

				Me.ItemModel.MarkAsModified()

				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If

				Modified = True
				Me.PropertyModified("AdditionalInformationForm", currentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property AdditionalInformationForm_Label As String
		Get
			Dim label As String = ""
			If Me.UserGetLabelDsc("AdditionalInformationForm", label) = False Then
				label = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
			End If

			Return label
		End Get
	End Property

	Public Property AdditionalInformationForm_IsChecked As Boolean
		Get
			Return (AdditionalInformationForm.HasValue = True)
		End Get
		Set(value As Boolean)
			Dim currentValue As Boolean = (AdditionalInformationForm.HasValue = True)

			If value = False Then
				AdditionalInformationForm = Nothing
			Else
				' The availability check uses AvailableTortenixFormLK, the same list whose first
				' entry is chosen when forms exist.
				If AvailableTortenixFormLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & Me.AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
				Else
					AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
					Me.RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
				End If
			End If

			Me.RaisePropertyChanged("AdditionalInformationForm_IsChecked")
			Me.RaisePropertyChanged("AdditionalInformationForm_Visible")
			Me.PropertyModified("AdditionalInformationForm_IsChecked", currentValue, True)
		End Set
	End Property

	Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Core.TortenixCoreEnums.ViewModeEnum.Add
							' As with the other key columns, an empty form key hides the field
							' only in Add mode.
							If AdditionalInformationForm.HasValue = False Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationForm_ToolTip As String
		Get
			Dim res = UserDefinedToolTip("AdditionalInformationForm")
			If res = "" Then
				res = XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form")
			End If

			Return res
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationXML_Formatted As String
		Get
			Dim labelVal As String = ""
			' The UserGetFormattedValue hook can supply display text; when it returns False, the
			' raw XML is passed to CoreFunctions.FormatXMLContent.
			If Me.UserGetFormattedValue("AdditionalInformationXML", labelVal) = False Then
				labelVal = Tortenix.Xperios.Core.CoreFunctions.FormatXMLContent(Me.AdditionalInformationXML)
			End If

			Return labelVal
		End Get
	End Property

	<VSEditor("tblBookingLine", "AdditionalInformationXML", MaxLength:=10000)>
	Public Property AdditionalInformationXML As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(AdditionalInformationXML Value)"
			Else
				If Me.ItemModel Is Nothing = False Then
					Return Me.ItemModel.AdditionalInformationXML
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			' Nothing is ignored here too, so existing XML can only be replaced by a string,
			' possibly "", never by Nothing.
			If value Is Nothing = False Then
				If Me.ItemModel Is Nothing = False Then
					Dim currentValue = Me.ItemModel.AdditionalInformationXML

					' The formatted view is raised together with the raw XML so any display bound
					' to AdditionalInformationXML_Formatted refreshes whenever the text changes.
					If Me.ChangePropertyValue(Me.ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") = True Then
						Me.RaisePropertyChanged("AdditionalInformationXML")
						Me.RaisePropertyChanged("AdditionalInformationXML_Formatted")
					End If

					Me.ItemModel.MarkAsModified()

					If Me.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Modified = True
					Me.PropertyModified("AdditionalInformationXML", currentValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property AdditionalInformationXML_Label As String
		Get
			Dim label As String = ""
			If Me.UserGetLabelDsc("AdditionalInformationXML", label) = False Then
				label = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
			End If

			Return label
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationXML")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Core.TortenixCoreEnums.ViewModeEnum.Add
							' A Nothing or "" XML string hides the field in Add mode, because
							' Visual Basic string equality treats both the same.
							If Me.AdditionalInformationXML = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationXML_ToolTip As String
		Get
			Dim res = UserDefinedToolTip("AdditionalInformationXML")
			If res = "" Then
				' Falls back to the language string whenever the user hook returns an empty
				' result.
				res = XperiosLanguage.GetLanguageString("AdditionalInformationXML_ToolTip", "Enter Additional Information XML")
			End If

			Return res
		End Get
	End Property

	<VSEditor("tblBookingLine", "ApplicantsRequireApproval")>
	Public Property ApplicantsRequireApproval As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				' Return Nothing in a Boolean getter yields False, so design mode and a missing
				' model both report False.
				Return Nothing
			Else
				If Me.ItemModel Is Nothing = False Then
					Return Me.ItemModel.ApplicantsRequireApproval
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As Boolean)
			' There is no Nothing guard because a Boolean cannot be Nothing; each assignment with
			' a model present reaches ChangePropertyValue.
			If Me.ItemModel Is Nothing = False Then
				Dim currentValue = Me.ItemModel.ApplicantsRequireApproval

				If Me.ChangePropertyValue(Me.ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") = True Then
					Me.RaisePropertyChanged("ApplicantsRequireApproval")
				End If

				' As in the other setters, assigning the current value still marks the model and
				' item modified.
				Me.ItemModel.MarkAsModified()

				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If

				Modified = True
				Me.PropertyModified("ApplicantsRequireApproval", currentValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ApplicantsRequireApproval_Label As String
		Get
			Dim label As String = ""
			If Me.UserGetLabelDsc("ApplicantsRequireApproval", label) = False Then
				label = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
			End If

			Return label
		End Get
	End Property

	Public ReadOnly Property ApplicantsRequireApproval_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ApplicantsRequireApproval")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The view-mode Select has only Case Else, so Notspecified always shows this
					' Boolean field, even in Add mode, since a Boolean has no empty state to hide
					' on.
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ApplicantsRequireApproval_ToolTip As String
		Get
			Dim res = UserDefinedToolTip("ApplicantsRequireApproval")
			If res = "" Then
				res = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval_ToolTip", "Enter Applicants Require Approval")
			End If

			Return res
		End Get
	End Property

	<VSEditor("tblBookingLine", "ApplicantsTeacherEmail", MaxLength:=256)>
	Public Property ApplicantsTeacherEmail As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ApplicantsTeacherEmail Value)"
			Else
				If Me.ItemModel Is Nothing = False Then
					Return Me.ItemModel.ApplicantsTeacherEmail
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			' Nothing is ignored and "" is accepted; MaxLength from the attribute is not enforced
			' by this setter.
			If value Is Nothing = False Then
				If Me.ItemModel Is Nothing = False Then
					Dim currentValue = Me.ItemModel.ApplicantsTeacherEmail

					' Only the email property itself is notified, not its Visible companion.
					If Me.ChangePropertyValue(Me.ItemModel.ApplicantsTeacherEmail, value, "ApplicantsTeacherEmail") = True Then
						Me.RaisePropertyChanged("ApplicantsTeacherEmail")
					End If

					Me.ItemModel.MarkAsModified()

					If Me.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Modified = True
					Me.PropertyModified("ApplicantsTeacherEmail", currentValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property ApplicantsTeacherEmail_Label As String
		Get
			Dim label As String = ""
			If Me.UserGetLabelDsc("ApplicantsTeacherEmail", label) = False Then
				label = XperiosLanguage.GetLanguageString("ApplicantsTeacherEmail", "Applicants Teacher Email")
			End If

			Return label
		End Get
	End Property

	Public ReadOnly Property ApplicantsTeacherEmail_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ApplicantsTeacherEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Core.TortenixCoreEnums.ViewModeEnum.Add
							' Example: in Add mode with no email, whether Nothing or "", the field
							' is hidden; entering an address makes it visible on the next read.
							If Me.ApplicantsTeacherEmail = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ApplicantsTeacherEmail_ToolTip As String
		Get
			' When the user hook gives an empty or Nothing tooltip, the XperiosLanguage string
			' keyed by ApplicantsTeacherEmail_ToolTip is used instead.
			Dim res = UserDefinedToolTip("ApplicantsTeacherEmail")
			If res = "" Then
				res = XperiosLanguage.GetLanguageString("ApplicantsTeacherEmail_ToolTip", "Enter Applicants Teacher Email")
			End If

			Return res
		End Get
	End Property
End Class
