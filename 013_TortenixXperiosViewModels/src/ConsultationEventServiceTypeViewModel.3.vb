' Supplies a view model with shared lookup lists and with read-only views of the fields of one
' linked activity plan record. Each ...LK list is read from the ParentCollection when one is
' attached and from a local field otherwise, and each Available...LK list comes from
' GetAvailableLK first, then from FilterLookup over the full list. Each ActivityPlan_ field is
' read from ActivityPlan_ActivityPlanLK on every access, and nothing is cached here. Each field
' also has a _Label and a _Visible property, and some have a _Formatted property. In each of
' these, a user-code hook is asked first and a built-in default applies only when the hook gives
' no answer.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Collections
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModel

	''' <summary>
	''' Reads come from ParentCollection whenever one is attached, so m_ExamSessionLK only affects
	''' reads for an item with no parent collection. The setter always writes the local field,
	''' whether or not a parent collection is attached.
	''' </summary>
	Public Property ExamSessionLK As List(Of LKExamSessionViewModel)
		Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.ExamSessionLK
			Else
				Return m_ExamSessionLK
			End If
		End Get
		Set(value As List(Of LKExamSessionViewModel))
			' ChangePropertyValue decides whether the value changed. Only when it returns True is
			' a notification raised, and that notification uses the name without the LK suffix
			' ("ExamSession"), not the name of this property.
			If Me.ChangePropertyValue(m_ExamSessionLK, value, "") Then
				RaisePropertyChanged("ExamSession")
			End If
		End Set
	End Property
	''' <summary>
	''' Resolution order: a result from GetAvailableLK always wins. Only when it gives Nothing is
	''' the full ExamSessionLK list (the parent's or the local one) passed to FilterLookup under the
	''' key "ExamSession". With neither, Nothing is returned rather than an empty list, so callers
	''' must check for null.
	''' </summary>
	Public ReadOnly Property AvailableExamSessionLK As List(Of LKExamSessionViewModel)
		Get
			Dim availableItems = Me.GetAvailableLK(Of LKExamSessionViewModel)()
			If availableItems IsNot Nothing Then
				' ToList builds a new list, so a caller that adds or removes items in the result
				' does not change the sequence that GetAvailableLK produced.
				Return availableItems.ToList()
			ElseIf ExamSessionLK IsNot Nothing Then
				Return Me.FilterLookup(Of LKExamSessionViewModel)("ExamSession", ExamSessionLK)
			End If
			Return Nothing
		End Get
	End Property
	''' <summary>
	''' Same rule as ExamSessionLK: reads prefer the parent collection, writes go to the local
	''' field, and a real change raises the notification named "Group".
	''' </summary>
	Public Property GroupLK As List(Of LKGroupViewModel)
		Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.GroupLK
			Else
				Return m_GroupLK
			End If
		End Get
		Set(value As List(Of LKGroupViewModel))
			If Me.ChangePropertyValue(m_GroupLK, value, "") Then
				RaisePropertyChanged("Group")
			End If
		End Set
	End Property
	''' <summary>
	''' Same order as AvailableExamSessionLK: GetAvailableLK first, then FilterLookup over GroupLK
	''' with the key "Group", and Nothing when both are absent.
	''' </summary>
	Public ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
		Get
			Dim availableItems = Me.GetAvailableLK(Of LKGroupViewModel)()
			If availableItems IsNot Nothing Then
				Return availableItems.ToList()
			ElseIf GroupLK IsNot Nothing Then
				Return Me.FilterLookup(Of LKGroupViewModel)("Group", GroupLK)
			End If
			Return Nothing
		End Get
	End Property
	''' <summary>
	''' Parent-first read and local write as above. A real change raises the notification named
	''' "ServiceType".
	''' </summary>
	Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
		Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.ServiceTypeLK
			Else
				Return m_ServiceTypeLK
			End If
		End Get
		Set(value As List(Of LKServiceTypeViewModel))
			If Me.ChangePropertyValue(m_ServiceTypeLK, value, "") Then
				RaisePropertyChanged("ServiceType")
			End If
		End Set
	End Property
	''' <summary>
	''' GetAvailableLK wins, otherwise FilterLookup over ServiceTypeLK with the key "ServiceType",
	''' otherwise Nothing.
	''' </summary>
	Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
		Get
			Dim availableItems = Me.GetAvailableLK(Of LKServiceTypeViewModel)()
			If availableItems IsNot Nothing Then
				Return availableItems.ToList()
			ElseIf ServiceTypeLK IsNot Nothing Then
				Return Me.FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
			End If
			Return Nothing
		End Get
	End Property
	''' <summary>
	''' Parent-first read and local write as above. A real change raises the notification named
	''' "Study".
	''' </summary>
	Public Property StudyLK As List(Of LKStudyViewModel)
		Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.StudyLK
			Else
				Return m_StudyLK
			End If
		End Get
		Set(value As List(Of LKStudyViewModel))
			If Me.ChangePropertyValue(m_StudyLK, value, "") Then
				RaisePropertyChanged("Study")
			End If
		End Set
	End Property
	''' <summary>
	''' GetAvailableLK wins, otherwise FilterLookup over StudyLK with the key "Study", otherwise
	''' Nothing.
	''' </summary>
	Public ReadOnly Property AvailableStudyLK As List(Of LKStudyViewModel)
		Get
			Dim availableItems = Me.GetAvailableLK(Of LKStudyViewModel)()
			If availableItems IsNot Nothing Then
				Return availableItems.ToList()
			ElseIf StudyLK IsNot Nothing Then
				Return Me.FilterLookup(Of LKStudyViewModel)("Study", StudyLK)
			End If
			Return Nothing
		End Get
	End Property
	''' <summary>
	''' Parent-first read and local write as above. A real change raises the notification named
	''' "Teacher".
	''' </summary>
	Public Property TeacherLK As List(Of LKTeacherViewModel)
		Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.TeacherLK
			Else
				Return m_TeacherLK
			End If
		End Get
		Set(value As List(Of LKTeacherViewModel))
			If Me.ChangePropertyValue(m_TeacherLK, value, "") Then
				RaisePropertyChanged("Teacher")
			End If
		End Set
	End Property
	''' <summary>
	''' GetAvailableLK wins, otherwise FilterLookup over TeacherLK with the key "Teacher", otherwise
	''' Nothing.
	''' </summary>
	Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
		Get
			Dim availableItems = Me.GetAvailableLK(Of LKTeacherViewModel)()
			If availableItems IsNot Nothing Then
				Return availableItems.ToList()
			ElseIf TeacherLK IsNot Nothing Then
				Return Me.FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
			End If
			Return Nothing
		End Get
	End Property

#Region "OneStep Default Properties"


	''' <summary>
	''' Every ActivityPlan_ value property follows this shape. In design mode it returns a fixed
	''' placeholder. Otherwise it reads ActivityPlan_ActivityPlanLK anew on each access and returns
	''' Nothing when there is no lookup object, and Nothing becomes the type's default for
	''' non-nullable types.
	''' </summary>
	<VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
	Public ReadOnly Property ActivityPlan_ActivityPlanDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ActivityPlanDsc Value)"
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					' For a String this is a null reference, which the Visible check below treats
					' the same as an empty string.
					Return Nothing
				Else
					Return lookupObject.ActivityPlanDsc
				End If
			End If
		End Get
	End Property
	''' <summary>
	''' UserGetLabelDsc is asked first, using the full key that includes the ActivityPlan_ prefix.
	''' Only when it returns False is the language string used, looked up by the shorter key
	''' "ActivityPlanDsc" with "Activity Plan" as fallback text. Because value starts as "", a True
	''' result that leaves value unchanged gives an empty label.
	''' </summary>
	Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_ActivityPlanDsc", value) Then
				value = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
			End If
			Return value
		End Get
	End Property
	''' <summary>
	''' User code decides first: Hide and Show are obeyed directly, and any result outside the three
	''' listed members hides the field. Only Notspecified falls through to the view-mode rule. That
	''' rule reads the value property again, so each visibility check reads the lookup object once
	''' more.
	''' </summary>
	Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_ActivityPlanDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' The VB = operator on strings treats Nothing and "" as equal. So in
							' Standard mode, a missing plan and a null description both hide the
							' field, while every other view mode shows it even when it is empty.
							If ActivityPlan_ActivityPlanDsc = "" Then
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
	''' <summary>
	''' ServiceType is a non-nullable Guid, so a missing plan gives the Guid default instead of no
	''' value. From this property alone, a caller cannot tell a missing plan from a stored default.
	''' </summary>
	<VSEditor("tblActivityPlan", "ServiceType")>
	Public ReadOnly Property ActivityPlan_ServiceType As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.ServiceType
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_ServiceType_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_ServiceType", value) Then
				value = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The inner Select has only Case Else, so when user code does not decide, this
					' field is shown in every view mode, even when no plan is found.
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Debtor is Nullable(Of Guid), so Nothing here means no value. This lets the Visible rule
	''' below tell an absent debtor apart from a present one.
	''' </summary>
	<VSEditor("tblActivityPlan", "Debtor")>
	Public ReadOnly Property ActivityPlan_Debtor As Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.Debtor
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_Debtor_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_Debtor", value) Then
				value = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_Debtor_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_Debtor")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' Is Nothing is True both when the plan has no debtor and when there
							' is no plan at all. In Standard mode, either case hides the field.
							If ActivityPlan_Debtor Is Nothing Then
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
	''' <summary>
	''' Design mode returns 1, a non-zero value, so the field counts as filled for the Standard-mode
	''' check below. With no plan, Nothing converts to 0 for an Integer.
	''' </summary>
	<VSEditor("tblActivityPlan", "ContactCategory")>
	Public ReadOnly Property ActivityPlan_ContactCategory As Integer
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.ContactCategory
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_ContactCategory_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_ContactCategory", value) Then
				value = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_ContactCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_ContactCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' For an Integer, = Nothing compares with 0. So a stored category of 0
							' is treated as empty and hidden in Standard mode, exactly like a
							' missing plan.
							If ActivityPlan_ContactCategory = Nothing Then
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
	''' <summary>
	''' VenueID is a nullable Guid. Its Visible rule hides an absent venue in Standard mode, the
	''' same way as Debtor.
	''' </summary>
	<VSEditor("tblActivityPlan", "VenueID")>
	Public ReadOnly Property ActivityPlan_VenueID As Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.VenueID
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_VenueID_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_VenueID", value) Then
				value = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_VenueID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_VenueID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							If ActivityPlan_VenueID Is Nothing Then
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
	''' <summary>
	''' StartDate is a non-nullable DateTime, so a missing plan yields DateTime.MinValue rather than
	''' no value. The Visible and Formatted properties below both depend on this.
	''' </summary>
	<VSEditor("tblActivityPlan", "StartDate")>
	Public ReadOnly Property ActivityPlan_StartDate As DateTime
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.StartDate
				End If
			End If
		End Get
	End Property
	''' <summary>
	''' The UserGetFormattedValue hook may supply the text. Otherwise the date is formatted with the
	''' current UI culture as a two-digit day, an abbreviated month name and a two-digit year, so
	''' the month name follows the UI language. There is no HasValue guard here, so a missing plan
	''' formats DateTime.MinValue instead of giving an empty string.
	''' </summary>
	Public ReadOnly Property ActivityPlan_StartDate_Formatted As String
		Get
			Dim value As String = ""

			If Not UserGetFormattedValue("ActivityPlan_StartDate", value) Then
				value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_StartDate)
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_StartDate_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_StartDate", value) Then
				value = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_StartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_StartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' For a DateTime, = Nothing compares with DateTime.MinValue, which is
							' exactly what a missing plan produces. In Standard mode that case
							' hides the field, so the formatted MinValue text is not shown there.
							If ActivityPlan_StartDate = Nothing Then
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
	''' <summary>
	''' EndDate is Nullable(Of DateTime), unlike StartDate, so an absent end date stays absent
	''' instead of becoming a default date.
	''' </summary>
	<VSEditor("tblActivityPlan", "EndDate")>
	Public ReadOnly Property ActivityPlan_EndDate As Nullable(Of DateTime)
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.EndDate
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_EndDate_Formatted As String
		Get
			Dim value As String = ""

			If Not UserGetFormattedValue("ActivityPlan_EndDate", value) Then
				' Formatting happens only when a value exists. An absent end date, or a missing
				' plan, leaves the empty string in place, so no placeholder date text appears.
				If ActivityPlan_EndDate.HasValue Then
					value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_EndDate)
				End If
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_EndDate_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_EndDate", value) Then
				value = XperiosLanguage.GetLanguageString("EndDate", "End Date")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_EndDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_EndDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' Is Nothing is True when the plan has no end date or when there is no
							' plan. In Standard mode, both cases hide the field.
							If ActivityPlan_EndDate Is Nothing Then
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
	''' <summary>
	''' Activity is a non-nullable Guid like ServiceType, so a missing plan gives the Guid default.
	''' Its Visible rule below does not look at the value.
	''' </summary>
	<VSEditor("tblActivityPlan", "Activity")>
	Public ReadOnly Property ActivityPlan_Activity As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.Activity
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_Activity_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_Activity", value) Then
				value = XperiosLanguage.GetLanguageString("Activity", "Activity")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_Activity_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_Activity")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' With only Case Else, Notspecified always shows the field, whatever the view
					' mode and whatever the value.
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' GroupID, Audition, EventID and ExamSession are nullable Guids that work like Debtor. In
	''' Standard mode, the field is hidden when the plan lacks the value or when there is no plan.
	''' </summary>
	<VSEditor("tblActivityPlan", "GroupID")>
	Public ReadOnly Property ActivityPlan_GroupID As Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.GroupID
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_GroupID_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_GroupID", value) Then
				value = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_GroupID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_GroupID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' A missing group and a missing plan both give Nothing here, so
							' Standard mode hides the field in both cases.
							If ActivityPlan_GroupID Is Nothing Then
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
	<VSEditor("tblActivityPlan", "Audition")>
	Public ReadOnly Property ActivityPlan_Audition As Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.Audition
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_Audition_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_Audition", value) Then
				value = XperiosLanguage.GetLanguageString("Audition", "Audition")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_Audition_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_Audition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' A missing audition and a missing plan both give Nothing here, so
							' Standard mode hides the field in both cases.
							If ActivityPlan_Audition Is Nothing Then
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
	<VSEditor("tblActivityPlan", "EventID")>
	Public ReadOnly Property ActivityPlan_EventID As Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.EventID
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_EventID_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_EventID", value) Then
				value = XperiosLanguage.GetLanguageString("EventID", "Event ID")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_EventID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_EventID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' A missing event and a missing plan both give Nothing here, so
							' Standard mode hides the field in both cases.
							If ActivityPlan_EventID Is Nothing Then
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
	<VSEditor("tblActivityPlan", "ExamSession")>
	Public ReadOnly Property ActivityPlan_ExamSession As Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.ExamSession
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_ExamSession_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_ExamSession", value) Then
				value = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_ExamSession_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_ExamSession")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' A missing exam session and a missing plan both give Nothing here, so
							' Standard mode hides the field in both cases.
							If ActivityPlan_ExamSession Is Nothing Then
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
	''' <summary>
	''' For a Boolean, Nothing converts to False, so design mode and a missing plan both read as
	''' False. The Visible rule does not look at the value, so False never hides the field.
	''' </summary>
	<VSEditor("tblActivityPlan", "LinkedToTerms")>
	Public ReadOnly Property ActivityPlan_LinkedToTerms As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return Nothing
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.LinkedToTerms
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_LinkedToTerms_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_LinkedToTerms", value) Then
				value = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_LinkedToTerms_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_LinkedToTerms")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' As with LinkedToTerms, design mode and a missing plan both give False, and this field's
	''' visibility does not depend on its value.
	''' </summary>
	<VSEditor("tblActivityPlan", "IgnoreBankHolidays")>
	Public ReadOnly Property ActivityPlan_IgnoreBankHolidays As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return Nothing
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.IgnoreBankHolidays
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_IgnoreBankHolidays", value) Then
				value = XperiosLanguage.GetLanguageString("IgnoreBankHolidays", "Ignore Bank Holidays")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_IgnoreBankHolidays")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The inner Select has only Case Else, so Notspecified shows the field in
					' every view mode.
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' LedgerCode is a non-nullable Guid like ServiceType, so a missing plan gives the Guid
	''' default. Its Visible rule also ignores the value.
	''' </summary>
	<VSEditor("tblActivityPlan", "LedgerCode")>
	Public ReadOnly Property ActivityPlan_LedgerCode As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.LedgerCode
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_LedgerCode_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_LedgerCode", value) Then
				value = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_LedgerCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_LedgerCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Notspecified always shows this field, even when no plan is found.
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' VATCode is a nullable Guid. In Standard mode an absent VAT code hides the field, unlike
	''' LedgerCode above, which is always shown when user code does not decide.
	''' </summary>
	<VSEditor("tblActivityPlan", "VATCode")>
	Public ReadOnly Property ActivityPlan_VATCode As Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim lookupObject = ActivityPlan_ActivityPlanLK
				If lookupObject Is Nothing Then
					Return Nothing
				Else
					Return lookupObject.VATCode
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_VATCode_Label As String
		Get
			Dim value As String = ""

			If Not UserGetLabelDsc("ActivityPlan_VATCode", value) Then
				' "VATCode" is passed both as the language key and as the fallback text, so a
				' missing translation shows that text exactly as written.
				value = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			End If
			Return value
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_VATCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan_VATCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' An absent VAT code and a missing plan both give Nothing here, so
							' both hide the field in Standard mode, while other view modes still
							' show it.
							If ActivityPlan_VATCode Is Nothing Then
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

#End Region

End Class
