' Exposes fields of the linked service-type record (ServiceType_ServiceTypeLK) to a partial view
' model as read-only bindable values, each paired with a label, a visibility flag and, for some, a
' display string. Value getters return fixed placeholders when Bootstrapper.IsDesignMode is set;
' otherwise they read the record through null-conditional access, so a missing record yields
' Nothing or a default. Label getters ask the UserGetLabelDsc hook first and fall back to
' XperiosLanguage. Visibility getters ask UserCodeCheckVisibility first and only apply a ViewMode
' rule when it answers Notspecified. Nothing is cached: every getter re-reads the record, and
' Read-mode visibility calls the value getter again.
Imports Tortenix.Xperios.Core

Partial Public Class ConsultationEventServiceTypeViewModel

	''' <summary>
	''' Visibility for the offer-notification-frequency field: it is always shown unless the
	''' user-code hook answers Hide, because every ViewMode branch under Notspecified returns True.
	''' </summary>
	Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible() As Boolean
			Get
				' The hook's answer is keyed by the same string as the property name minus
				' "_Visible", so an override written against that key reaches this getter.
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					' Notspecified is the only answer that falls through to the ViewMode rule;
					' Show and Hide win outright over the record's data.
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								Return True
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					' Any enum value other than Hide, Show or Notspecified hides the field rather
					' than showing it.
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' The attribute ties the property to column DaysInvitesOpen of tblServiceType; the same
		''' pattern below carries MaxLength where the column is text.
		''' </summary>
		<VSEditor("tblServiceType", "DaysInvitesOpen")>
	Public ReadOnly Property ServiceType_DaysInvitesOpen() As Byte
			Get
				' In design mode a fixed placeholder is returned so a designer surface has
				' something to render without a loaded record.
				If Bootstrapper.IsDesignMode = True Then
					Return 1
				End If
				' If the linked record is Nothing, the null-conditional yields Nothing and If(...)
				' substitutes 0, so this getter never returns Nothing.
				Return If(ServiceType_ServiceTypeLK?.DaysInvitesOpen, 0)
			End Get
	End Property
	''' <summary>
	''' Label text: a user-code override wins; otherwise the localized string for key
	''' "DaysInvitesOpen" is used, with "Days Invites Open" as the fallback text passed in.
	''' </summary>
	Public ReadOnly Property ServiceType_DaysInvitesOpen_Label() As String
			Get
				Dim strLabelDsc As String = ""
				' strLabelDsc starts as "" and is only returned when the hook reports True, so a
				' True answer with an untouched variable yields an empty label.
				If UserGetLabelDsc("ServiceType_DaysInvitesOpen", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("DaysInvitesOpen","Days Invites Open")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Byte value with no Read-mode check, so a zero count is still shown in every view mode.
	''' </summary>
	Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					' Every ViewMode branch returns True here, so only the hook can hide this
					' field.
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								Return True
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Free-text column with MaxLength 4000; this getter does not enforce the length.
		''' </summary>
		<VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
	Public ReadOnly Property ServiceType_InviteOpenPeriodText() As String
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return "(InviteOpenPeriodText Value)"
				End If
				' No default is substituted, so a missing record gives Nothing rather than "".
				Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
			End Get
	End Property
	Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("InviteOpenPeriodText","Invite Open Period Text")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' In Read mode an empty text is hidden, while Modify and any other mode always show it so the
	''' user can fill it in.
	''' </summary>
	Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								' VB's string = treats Nothing as equal to "", so both an empty
								' column and a missing record (Nothing from the getter) hide the
								' field in Read mode.
								If ServiceType_InviteOpenPeriodText = "" Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Byte frequency value; defaults to 0 when no record is linked.
		''' </summary>
		<VSEditor("tblServiceType", "InviteNotificationFrequency")>
	Public ReadOnly Property ServiceType_InviteNotificationFrequency() As Byte
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return 1
				End If
				' Same pattern as DaysInvitesOpen: null-conditional read, 0 when the record is
				' absent.
				Return If(ServiceType_ServiceTypeLK?.InviteNotificationFrequency, 0)
			End Get
	End Property
	Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("InviteNotificationFrequency","Invite Notification Frequency")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' All view modes show this field under Notspecified, so a 0 frequency is still displayed.
	''' </summary>
	Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								Return True
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Nullable Guid reference; unlike the numeric fields no default is substituted, so absence
		''' stays Nothing.
		''' </summary>
		<VSEditor("tblServiceType", "Manager")>
	Public ReadOnly Property ServiceType_Manager() As Guid?
			Get
				If Bootstrapper.IsDesignMode = True Then
					' The design-mode placeholder is a parsed Guid, not Nothing, so the Read-mode
					' Is Nothing check below treats it as present and shows the field.
					Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				End If
				' Returns Nothing when either the record is missing or its Manager column is
				' empty; callers cannot tell the two apart.
				Return ServiceType_ServiceTypeLK?.Manager
			End Get
	End Property
	Public ReadOnly Property ServiceType_Manager_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_Manager", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("Manager","Manager")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Read mode hides the field when no manager is set; other modes always show it.
	''' </summary>
	Public ReadOnly Property ServiceType_Manager_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_Manager")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								' Is Nothing tests the nullable Guid itself, so any non-null Guid
								' value counts as set.
								If ServiceType_Manager Is Nothing Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Same nullable-Guid pattern as ServiceType_Manager, reading AssistantManager.
		''' </summary>
		<VSEditor("tblServiceType", "AssistantManager")>
	Public ReadOnly Property ServiceType_AssistantManager() As Guid?
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				End If
				' Nothing when the record or the column value is absent.
				Return ServiceType_ServiceTypeLK?.AssistantManager
			End Get
	End Property
	Public ReadOnly Property ServiceType_AssistantManager_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_AssistantManager", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("AssistantManager","Assistant Manager")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Read mode hides an unset assistant manager; Modify and other modes show it.
	''' </summary>
	Public ReadOnly Property ServiceType_AssistantManager_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_AssistantManager")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								' Re-evaluates ServiceType_AssistantManager, which re-reads the
								' linked record on each call.
								If ServiceType_AssistantManager Is Nothing Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property


		''' <summary>
		''' Exposed as Integer and compared against BookingTypeEnum members elsewhere in this file,
		''' so the record's value must match those members for formatting and visibility to work.
		''' </summary>
		<VSEditor("tblServiceType", "BookingType")>
	Public ReadOnly Property ServiceType_BookingType() As Integer
			Get
				If Bootstrapper.IsDesignMode = True Then
					' Design mode returns Individual, which also makes the Read-mode rule below
					' hide the field in the designer when ViewMode is Read.
					Return BookingTypeEnum.Individual
				End If
				' A missing record gives 0; how that maps onto BookingTypeEnum depends on that
				' enum's values.
				Return If(ServiceType_ServiceTypeLK?.BookingType, 0)
			End Get
	End Property
	''' <summary>
	''' Display text: the user-code formatter wins; otherwise the three known booking types map to
	''' fixed English words, not passed through XperiosLanguage.
	''' </summary>
	Public ReadOnly Property ServiceType_BookingType_Formatted As String
			Get
				Dim strValue As String = ""
				' The hook fills strValue by name "ServiceType_BookingType" and only its True
				' answer makes strValue the result.
				If UserGetFormattedValue("ServiceType_BookingType", strValue) = False Then
					Select Case ServiceType_BookingType
						Case BookingTypeEnum.Individual
							Return "Individual"
						Case BookingTypeEnum.Groups
							Return "Groups"
						Case BookingTypeEnum.List
							Return "List"
						' Any integer outside Individual, Groups and List formats as an empty
						' string rather than raising an error.
						Case Else
							Return ""
					End Select
				Else
					Return strValue
				End If
			End Get
	End Property
	''' <summary>
	''' Label lookup keyed "BookingType" with "Booking Type" as fallback text.
	''' </summary>
	Public ReadOnly Property ServiceType_BookingType_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_BookingType", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("BookingType","Booking Type")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Read mode hides the field when the booking type is Individual; any other value, including
	''' ones that format as "", is shown.
	''' </summary>
	Public ReadOnly Property ServiceType_BookingType_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								' Example: a record with BookingType equal to Groups shows in Read
								' mode; one equal to Individual is hidden, as is the design-mode
								' placeholder.
								If ServiceType_BookingType = BookingTypeEnum.Individual Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property
	''' <summary>
	''' Visibility of the Individual choice within the booking-type selector; it has no ViewMode or
	''' data rule, so only the hook can hide it.
	''' </summary>
	Public ReadOnly Property ServiceType_BookingType_Individual_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType_Individual")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' Notspecified means shown for each option flag, independent of which
						' booking type is currently stored.
						Return True
					Case Else
						Return False
				End Select
			End Get
	End Property
	''' <summary>
	''' Same option-level rule for the Groups choice: hook Hide or an unknown enum value hides it,
	''' otherwise shown.
	''' </summary>
	Public ReadOnly Property ServiceType_BookingType_Groups_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType_Groups")
				Select Case intCheckVisible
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
	''' Same option-level rule for the List choice.
	''' </summary>
	Public ReadOnly Property ServiceType_BookingType_List_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType_List")
				Select Case intCheckVisible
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
		''' Text column with MaxLength 50; one of four parallel delegate-type fields handled
		''' identically.
		''' </summary>
		<VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
	Public ReadOnly Property ServiceType_DelegateType1() As String
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return "(DelegateType1 Value)"
				End If
				' Returns Nothing when no record is linked; no "" default is substituted.
				Return ServiceType_ServiceTypeLK?.DelegateType1
			End Get
	End Property
	Public ReadOnly Property ServiceType_DelegateType1_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_DelegateType1", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("DelegateType1","Delegate Type 1")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Read mode hides an empty or missing delegate type; other modes always show it.
	''' </summary>
	Public ReadOnly Property ServiceType_DelegateType1_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType1")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								' Nothing and "" both compare equal to "" under VB string
								' comparison, so both hide the field.
								If ServiceType_DelegateType1 = "" Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Second delegate-type field; same 50-character column and same rules as DelegateType1.
		''' </summary>
		<VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
	Public ReadOnly Property ServiceType_DelegateType2() As String
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return "(DelegateType2 Value)"
				End If
				Return ServiceType_ServiceTypeLK?.DelegateType2
			End Get
	End Property
	Public ReadOnly Property ServiceType_DelegateType2_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_DelegateType2", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("DelegateType2","Delegate Type 2")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Read mode hides the field when the text is empty or the record is missing.
	''' </summary>
	Public ReadOnly Property ServiceType_DelegateType2_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType2")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								If ServiceType_DelegateType2 = "" Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Third delegate-type field, identical in behaviour to the other three.
		''' </summary>
		<VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
	Public ReadOnly Property ServiceType_DelegateType3() As String
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return "(DelegateType3 Value)"
				End If
				Return ServiceType_ServiceTypeLK?.DelegateType3
			End Get
	End Property
	Public ReadOnly Property ServiceType_DelegateType3_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_DelegateType3", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("DelegateType3","Delegate Type 3")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Read-mode emptiness check via the value getter, as for the other delegate types.
	''' </summary>
	Public ReadOnly Property ServiceType_DelegateType3_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType3")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								If ServiceType_DelegateType3 = "" Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Fourth delegate-type field; 50-character column.
		''' </summary>
		<VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
	Public ReadOnly Property ServiceType_DelegateType4() As String
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return "(DelegateType4 Value)"
				End If
				Return ServiceType_ServiceTypeLK?.DelegateType4
			End Get
	End Property
	Public ReadOnly Property ServiceType_DelegateType4_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_DelegateType4", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("DelegateType4","Delegate Type 4")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Hidden in Read mode when empty; Modify and other modes show it for editing.
	''' </summary>
	Public ReadOnly Property ServiceType_DelegateType4_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType4")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								If ServiceType_DelegateType4 = "" Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Boolean flag; the design-mode placeholder is False.
		''' </summary>
		<VSEditor("tblServiceType", "ShowInCatalog")>
	Public ReadOnly Property ServiceType_ShowInCatalog() As Boolean
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return False
				End If
				' A missing record reads as False, indistinguishable from an explicit False in the
				' column.
				Return If(ServiceType_ServiceTypeLK?.ShowInCatalog, False)
			End Get
	End Property
	Public ReadOnly Property ServiceType_ShowInCatalog_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_ShowInCatalog", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("ShowInCatalog","Show In Catalog")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' A Boolean has no empty state, so every ViewMode branch shows it and only the hook can hide
	''' it.
	''' </summary>
	Public ReadOnly Property ServiceType_ShowInCatalog_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ShowInCatalog")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								Return True
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Nullable Guid reference handled like ServiceType_Manager.
		''' </summary>
		<VSEditor("tblServiceType", "NoteOfInterestArea")>
	Public ReadOnly Property ServiceType_NoteOfInterestArea() As Guid?
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				End If
				' Nothing when the record or the column is absent.
				Return ServiceType_ServiceTypeLK?.NoteOfInterestArea
			End Get
	End Property
	Public ReadOnly Property ServiceType_NoteOfInterestArea_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_NoteOfInterestArea", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("NoteOfInterestArea","Note Of Interest Area")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Read mode hides the field when no area is set; other modes show it.
	''' </summary>
	Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								' Only Nothing counts as unset; any Guid value, including the
								' design-mode placeholder, shows the field.
								If ServiceType_NoteOfInterestArea Is Nothing Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Boolean flag read from the linked record; design mode returns False.
		''' </summary>
		<VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
	Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult() As Boolean
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return False
				End If
				' Missing record defaults to False.
				Return If(ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult, False)
			End Get
	End Property
	Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult","Request Additional Contacts If Adult")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Always shown under Notspecified in every ViewMode, since False is a meaningful value for a
	''' flag.
	''' </summary>
	Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								Return True
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' One-character code column; the codes recognised by the formatter below are "N", "P" and
		''' "V".
		''' </summary>
		<VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
	Public ReadOnly Property ServiceType_MultiActivityDiscountType() As String
			Get
				If Bootstrapper.IsDesignMode = True Then
					' Design mode returns "N", which formats as "None" and is non-empty, so the
					' Read-mode rule shows it.
					Return "N"
				End If
				' Nothing when no record is linked.
				Return ServiceType_ServiceTypeLK?.MultiActivityDiscountType
			End Get
	End Property
	''' <summary>
	''' Display text for the code: a user-code formatter wins, otherwise the three letters map to
	''' fixed English words.
	''' </summary>
	Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
			Get
				Dim strValue As String = ""
				If UserGetFormattedValue("ServiceType_MultiActivityDiscountType", strValue) = False Then
					' Comparison is exact, so "n" or " N" do not match and fall to Case Else.
					Select Case ServiceType_MultiActivityDiscountType
						Case "N"
							Return "None"
						Case "P"
							Return "Percentage"
						Case "V"
							Return "Value"
						' An unrecognised code, Nothing or "" all format as an empty string.
						Case Else
							Return ""
					End Select
				Else
					Return strValue
				End If
			End Get
	End Property
	Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_MultiActivityDiscountType", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("MultiActivityDiscountType","Multi Activity Discount Type")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Read mode hides the field only when the code is empty or Nothing; an unrecognised non-empty
	''' code is shown even though it formats as "".
	''' </summary>
	Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								' Example: code "P" shows "Percentage"; a missing record gives
								' Nothing, which equals "" here and hides the field.
								If ServiceType_MultiActivityDiscountType = "" Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property
	''' <summary>
	''' Option-level flag for the "None" choice of the discount type; no ViewMode or data rule
	''' applies.
	''' </summary>
	Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
				Select Case intCheckVisible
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
	''' Option-level flag for the "Percentage" choice, same hook-only rule.
	''' </summary>
	Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
				Select Case intCheckVisible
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
	''' Option-level flag for the "Value" choice, same hook-only rule.
	''' </summary>
	Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
				Select Case intCheckVisible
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
		''' Single-precision amount whose meaning depends on the discount type code above; this
		''' getter does not look at the code.
		''' </summary>
		<VSEditor("tblServiceType", "MultiActivityDiscountValue")>
	Public ReadOnly Property ServiceType_MultiActivityDiscountValue() As Single
			Get
				If Bootstrapper.IsDesignMode = True Then
					' The Double literal 1.0 is narrowed to the Single return type.
					Return 1.0
				End If
				' A missing record gives 0, which the Read-mode rule below then hides.
				Return If(ServiceType_ServiceTypeLK?.MultiActivityDiscountValue, 0)
			End Get
	End Property
	''' <summary>
	''' Display text: a user-code formatter wins, otherwise the raw number is formatted with no unit
	''' or percent sign.
	''' </summary>
	Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted() As String
			Get
				Dim strValue As String = ""
				If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", strValue) = False Then
					' String.Format uses the current culture, so 12.5 renders as "12.5" or "12,5"
					' depending on the thread's culture.
					Return String.Format("{0}", ServiceType_MultiActivityDiscountValue)
				Else
					Return strValue
				End If
			End Get
	End Property
	Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("MultiActivityDiscountValue","Multi Activity Discount Value")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Read mode hides a zero amount; other modes always show it.
	''' </summary>
	Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								' Exact comparison with 0, so any non-zero Single, even a tiny
								' one, keeps the field visible.
								If ServiceType_MultiActivityDiscountValue = 0 Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Single-precision adult discount amount, handled like MultiActivityDiscountValue.
		''' </summary>
		<VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
	Public ReadOnly Property ServiceType_MultiActivityAdultDiscount() As Single
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return 1.0
				End If
				' Missing record reads as 0.
				Return If(ServiceType_ServiceTypeLK?.MultiActivityAdultDiscount, 0)
			End Get
	End Property
	''' <summary>
	''' Culture-dependent plain number unless the user-code formatter supplies text.
	''' </summary>
	Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted() As String
			Get
				Dim strValue As String = ""
				If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", strValue) = False Then
					Return String.Format("{0}", ServiceType_MultiActivityAdultDiscount)
				Else
					Return strValue
				End If
			End Get
	End Property
	Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount","Multi Activity Adult Discount")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property
	''' <summary>
	''' Read mode hides a zero adult discount; Modify and other modes show it.
	''' </summary>
	Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible() As Boolean
			Get
				Dim intCheckVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
				Select Case intCheckVisible
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Select Case ViewMode
							Case TortenixCoreEnums.ViewModeEnum.Read
								' A missing record and an explicit 0 both hide the field in Read
								' mode.
								If ServiceType_MultiActivityAdultDiscount = 0 Then
									Return False
								Else
									Return True
								End If
							Case TortenixCoreEnums.ViewModeEnum.Modify
								Return True
							Case Else
								Return True
						End Select
					Case Else
						Return False
				End Select
			End Get
	End Property

		''' <summary>
		''' Integer column; design mode returns 1 and a missing record gives 0.
		''' </summary>
		<VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
	Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo() As Integer
			Get
				If Bootstrapper.IsDesignMode = True Then
					Return 1
				End If
				' If(...) turns a missing record into 0, so callers always get a number.
				Return If(ServiceType_ServiceTypeLK?.MultiActivityDiscountMaxNo, 0)
			End Get
	End Property
	''' <summary>
	''' Label lookup keyed "MultiActivityDiscountMaxNo", falling back to "Multi Activity Discount
	''' Max No" when the hook reports False.
	''' </summary>
	Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label() As String
			Get
				Dim strLabelDsc As String = ""
				If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", strLabelDsc) = False Then
					Return XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo","Multi Activity Discount Max No")
				Else
					Return strLabelDsc
				End If
			End Get
	End Property

End Class
