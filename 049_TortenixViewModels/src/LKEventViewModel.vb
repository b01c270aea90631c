' Exposes one event record, held in LKEventModel, to a bound view as flat read-only properties,
' and loads that record through EventProxy by ID. Each field follows the same pattern: a value
' getter, a _Label getter, a _Visible getter and, for some fields, a _Formatted getter. The value
' getter returns a fixed placeholder when Bootstrapper.isDesignMode is set or no model is loaded.
' The _Label getter prefers a user override over a language lookup, and the _Visible getter maps
' the user visibility setting to a Boolean. Until GetItem succeeds, every value getter returns its
' placeholder. DisplayName and AbbrvDsc build on EventDsc for the base class.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Takes the label, visibility, formatting and display-name hooks it calls from LKBaseViewModel,
''' and satisfies ILKEventViewModel through the raw value getters. Only the value properties carry
''' Implements clauses; the _Label, _Visible and _Formatted members are declared here alone.
''' </summary>
Public Class LKEventViewModel
	Inherits LKBaseViewModel
	Implements ILKEventViewModel

#Region "Properties"
	''' <summary>
	''' Gets or sets the object to bind the view to
	''' </summary>
	''' <value>The object</value>
	''' <returns>The object</returns>
	Public Property LKEventModel As LKEventModel Implements ILKEventViewModel.LKEventModel
	''' <summary>
	''' Gets the ID of the selected object.
	''' </summary>
	''' <returns>The requested ID</returns>
	Public Overrides ReadOnly Property ID() As System.Guid
		Get
			' Design mode is tested before the model, so the designer gets the placeholder even
			' when a model is set. OrElse short-circuits, so the Else branch runs only with a
			' non-Nothing model, and LKEventModel is never dereferenced while it is Nothing.
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				' Guid.Parse on a fixed literal yields the same placeholder GUID on every call.
				' CentreID, ServiceType, LedgerCode, VATCode and every nullable Guid getter return
				' this same value in the same two situations.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKEventModel.ID
			End If
		End Get
	End Property
	Public ReadOnly Property EventID_Label As String
		Get
			Dim s As String = ""
			' UserGetLabelDsc is given the field key and fills s when it returns True. Only when
			' it returns False does the label come from Language.GetLanguageString, called with
			' the same key and an English fallback text. Every _Label property below repeats this
			' two-step lookup with its own key.
			If Not (Me.UserGetLabelDsc("EventID", s)) Then
				s = Language.GetLanguageString("EventID", "Event ID")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property EventID_Visible As Boolean
		Get
			' The user setting for this key decides visibility. ForceHide gives False, ForceShow
			' gives True, and Review gives True here with no test on the value. Any other enum
			' value falls through to the final Return False, so an unrecognised setting hides the
			' field.
			Select Case Me.UserCodeCheckVisibility("EventID")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property EventDsc As String Implements ILKEventViewModel.EventDsc
		Get
			' Text placeholders are the field name in brackets, so a design-time preview shows
			' which property each control is bound to, and the Review rules see non-empty text.
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return "(EventDsc Value)"
			Else
				Return Me.LKEventModel.EventDsc
			End If
		End Get
	End Property
	Public ReadOnly Property EventDsc_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("EventDsc", s)) Then
				s = Language.GetLanguageString("EventDsc", "Event")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property EventDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Under Review the description shows only when it has text. VB's = operator treats
				' a Nothing string as equal to "", so a model whose EventDsc is Nothing is hidden
				' here without a separate null test.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.EventDsc = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property CentreID As System.Guid Implements ILKEventViewModel.CentreID
		Get
			' Same design-mode and no-model guard as ID, with the same placeholder GUID.
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKEventModel.CentreID
			End If
		End Get
	End Property
	Public ReadOnly Property CentreID_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("CentreID", s)) Then
				s = Language.GetLanguageString("CentreID", "Centre ID")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property CentreID_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("CentreID")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' CentreID is a non-nullable Guid, so Review has no empty state to test and always
				' shows the field.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property VenueDsc As String Implements ILKEventViewModel.VenueDsc
		Get
			' The placeholder "(VenueDsc Value)" is non-empty, so VenueDsc_Visible under Review
			' shows the field in the designer.
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return "(VenueDsc Value)"
			Else
				Return Me.LKEventModel.VenueDsc
			End If
		End Get
	End Property
	Public ReadOnly Property VenueDsc_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("VenueDsc", s)) Then
				s = Language.GetLanguageString("VenueDsc", "Venue")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property VenueDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.VenueDsc = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property VenueRoom As System.Guid? Implements ILKEventViewModel.VenueRoom
		Get
			' In design mode or with no model, this returns the placeholder GUID, which has a
			' value. VenueRoom_Visible under Review therefore shows the field in the designer,
			' while a loaded model with no room comes back as Nothing.
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' HasValue is checked so that an absent room is returned explicitly as Nothing,
				' keeping the Guid? result empty rather than substituting the placeholder.
				If Me.LKEventModel.VenueRoom.HasValue Then
					Return Me.LKEventModel.VenueRoom
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property VenueRoom_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("VenueRoom", s)) Then
				s = Language.GetLanguageString("VenueRoom", "Venue Room")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property VenueRoom_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueRoom")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Is Nothing on a Guid? is True only when it has no value, so under Review the
				' room shows whenever one is assigned, whatever GUID it is.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.VenueRoom Is Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property StartDate As Date Implements ILKEventViewModel.StartDate
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				' The placeholder date is built from its year, month and day, so no culture is
				' involved.
				Return New Date(2000, 1, 1)
			Else
				Return Me.LKEventModel.StartDate
			End If
		End Get
	End Property
	Public ReadOnly Property StartDate_Formatted As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetFormattedValue("StartDate", s)) Then
				' Without a user format, the date is written as two-digit day, abbreviated month
				' and two-digit year in the thread's UI culture. For example, the placeholder 1
				' January 2000 under an English UI culture becomes 01-Jan-00; other cultures
				' supply their own month abbreviation.
				s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property StartDate_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("StartDate", s)) Then
				s = Language.GetLanguageString("StartDate", "Start Date")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property StartDate_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("StartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' A Date cannot be Nothing, so comparing with Nothing compares with the default
				' Date, midnight on 1 January 0001. Under Review only a date equal to that default
				' is hidden; any other date, the design placeholder included, is shown.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.StartDate = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property EndDate As Date Implements ILKEventViewModel.EndDate
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				' Same placeholder date as StartDate, so in the designer both dates render
				' identically.
				Return New Date(2000, 1, 1)
			Else
				Return Me.LKEventModel.EndDate
			End If
		End Get
	End Property
	Public ReadOnly Property EndDate_Formatted As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetFormattedValue("EndDate", s)) Then
				' Uses the same culture and pattern as StartDate_Formatted, so start and end dates
				' read alike unless a user format overrides one of them.
				s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EndDate)
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property EndDate_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("EndDate", s)) Then
				s = Language.GetLanguageString("EndDate", "End Date")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property EndDate_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EndDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.EndDate = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Frequency As String Implements ILKEventViewModel.Frequency
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				' The placeholder is the code "B" rather than bracketed text, so
				' Frequency_Formatted renders a real name, BiWeekly, in the designer.
				Return "B"
			Else
				Return Me.LKEventModel.Frequency
			End If
		End Get
	End Property
	Public ReadOnly Property Frequency_Formatted As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetFormattedValue("Frequency", s)) Then
				' A Nothing code returns "" at once, before the Select Case. The user format check
				' above still gets the first chance to supply text.
				If Me.Frequency Is Nothing Then Return ""
				' Each listed code maps to a fixed English name that does not go through the
				' language lookup used for labels. Any other code, such as "X", reaches Case Else
				' and renders as "".
				Select Case Me.Frequency
					Case "B" : s = "BiWeekly"
					Case "D" : s = "Daily"
					Case "M" : s = "Monthly"
					Case "T" : s = "Termly"
					Case "W" : s = "Weekly"
					Case Else : s = ""
				End Select
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property Frequency_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("Frequency", s)) Then
				s = Language.GetLanguageString("Frequency", "Frequency")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property Frequency_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Frequency")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Review tests the stored code, not its formatted name. An unknown non-empty code
				' therefore keeps the field visible even though Frequency_Formatted returns "" for
				' it.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.Frequency = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property FullDsc As String Implements ILKEventViewModel.FullDsc
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return "(FullDsc Value)"
			Else
				' The full description is passed through unchanged from the model; FullDsc_Visible
				' hides it under Review when it is Nothing or "".
				Return Me.LKEventModel.FullDsc
			End If
		End Get
	End Property
	Public ReadOnly Property FullDsc_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("FullDsc", s)) Then
				s = Language.GetLanguageString("FullDsc", "Full")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property FullDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("FullDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Like the other text fields, FullDsc counts as empty for Review when it is either
				' Nothing or "", because of VB string equality.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.FullDsc = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Audience As String Implements ILKEventViewModel.Audience
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return "(Audience Value)"
			Else
				Return Me.LKEventModel.Audience
			End If
		End Get
	End Property
	Public ReadOnly Property Audience_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("Audience", s)) Then
				s = Language.GetLanguageString("Audience", "Audience")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property Audience_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Audience")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' A value made only of spaces is not equal to "", so under Review it still shows
				' the field.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.Audience = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property ActivitySection As System.Guid? Implements ILKEventViewModel.ActivitySection
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Same nullable pattern as VenueRoom: an unset section comes back as Nothing, and
				' only the design and no-model path gives the placeholder.
				If Me.LKEventModel.ActivitySection.HasValue Then
					Return Me.LKEventModel.ActivitySection
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property ActivitySection_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("ActivitySection", s)) Then
				s = Language.GetLanguageString("ActivitySection", "Activity Section")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property ActivitySection_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ActivitySection")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' The section shows under Review whenever it has a value, regardless of which GUID
				' it is.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.ActivitySection Is Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property ActivityLevel As System.Guid? Implements ILKEventViewModel.ActivityLevel
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Same nullable pattern as ActivitySection; only a model with no level yields
				' Nothing.
				If Me.LKEventModel.ActivityLevel.HasValue Then
					Return Me.LKEventModel.ActivityLevel
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property ActivityLevel_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("ActivityLevel", s)) Then
				s = Language.GetLanguageString("ActivityLevel", "Activity Level")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property ActivityLevel_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ActivityLevel")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.ActivityLevel Is Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property EventCode As String Implements ILKEventViewModel.EventCode
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return "(EventCode Value)"
			Else
				Return Me.LKEventModel.EventCode
			End If
		End Get
	End Property
	Public ReadOnly Property EventCode_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("EventCode", s)) Then
				s = Language.GetLanguageString("EventCode", "Event Code")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property EventCode_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' EventCode follows the text rule, so an event with no code is hidden under
				' Review.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.EventCode = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property MinimumRequirements As String Implements ILKEventViewModel.MinimumRequirements
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return "(MinimumRequirements Value)"
			Else
				Return Me.LKEventModel.MinimumRequirements
			End If
		End Get
	End Property
	Public ReadOnly Property MinimumRequirements_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("MinimumRequirements", s)) Then
				s = Language.GetLanguageString("MinimumRequirements", "Minimum Requirements")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property MinimumRequirements_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("MinimumRequirements")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Hidden under Review when the requirements text is Nothing or "".
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.MinimumRequirements = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Instructions As String Implements ILKEventViewModel.Instructions
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return "(Instructions Value)"
			Else
				Return Me.LKEventModel.Instructions
			End If
		End Get
	End Property
	Public ReadOnly Property Instructions_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("Instructions", s)) Then
				s = Language.GetLanguageString("Instructions", "Instructions")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property Instructions_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Instructions")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Hidden under Review when the instructions text is Nothing or "".
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.Instructions = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property AgeFrom As Byte Implements ILKEventViewModel.AgeFrom
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				' The age placeholder is 1. AgeFrom_Visible does not test the value, so the field
				' shows in the designer either way.
				Return 1
			Else
				Return Me.LKEventModel.AgeFrom
			End If
		End Get
	End Property
	Public ReadOnly Property AgeFrom_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("AgeFrom", s)) Then
				s = Language.GetLanguageString("AgeFrom", "Age From")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property AgeFrom_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("AgeFrom")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Ages show under Review even when they are 0, unlike the cost and capacity
				' fields, which hide a zero value.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property AgeTo As Byte Implements ILKEventViewModel.AgeTo
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return 1
			Else
				Return Me.LKEventModel.AgeTo
			End If
		End Get
	End Property
	Public ReadOnly Property AgeTo_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("AgeTo", s)) Then
				s = Language.GetLanguageString("AgeTo", "Age To")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property AgeTo_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("AgeTo")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Same rule as AgeFrom: Review always shows the upper age.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property ServiceType As System.Guid Implements ILKEventViewModel.ServiceType
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKEventModel.ServiceType
			End If
		End Get
	End Property
	Public ReadOnly Property ServiceType_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("ServiceType", s)) Then
				s = Language.GetLanguageString("ServiceType", "Service Type")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property ServiceType_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' ServiceType is a non-nullable Guid, so Review shows it unconditionally.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Cost As Decimal Implements ILKEventViewModel.Cost
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				' Numeric placeholders are 1, not 0. Fields whose Review rule hides zero, such as
				' Cost, Deposit, LeadDelegateCost, Capacity and Threshold, therefore stay visible
				' in the designer.
				Return 1
			Else
				Return Me.LKEventModel.Cost
			End If
		End Get
	End Property
	Public ReadOnly Property Cost_Formatted As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetFormattedValue("Cost", s)) Then
				' "{0:c}" is formatted with no provider, so it uses the thread's current culture,
				' not the CurrentUICulture used for the dates. For example, the design value 1
				' becomes £1.00 under en-GB and $1.00 under en-US.
				s = String.Format("{0:c}", Me.Cost)
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property Cost_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("Cost", s)) Then
				s = Language.GetLanguageString("Cost", "Cost")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property Cost_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Cost")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Review hides a cost of exactly 0, so a free event shows no cost unless the
				' setting is ForceShow.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.Cost = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Deposit As Decimal Implements ILKEventViewModel.Deposit
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return 1
			Else
				Return Me.LKEventModel.Deposit
			End If
		End Get
	End Property
	Public ReadOnly Property Deposit_Formatted As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetFormattedValue("Deposit", s)) Then
				' Same currency formatting as Cost, so deposit and cost use the same symbol and
				' decimal places.
				s = String.Format("{0:c}", Me.Deposit)
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property Deposit_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("Deposit", s)) Then
				s = Language.GetLanguageString("Deposit", "Deposit")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property Deposit_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Deposit")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' A deposit of 0 is hidden under Review, like Cost.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.Deposit = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property LeadDelegateCost As Decimal Implements ILKEventViewModel.LeadDelegateCost
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return 1
			Else
				Return Me.LKEventModel.LeadDelegateCost
			End If
		End Get
	End Property
	Public ReadOnly Property LeadDelegateCost_Formatted As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetFormattedValue("LeadDelegateCost", s)) Then
				s = String.Format("{0:c}", Me.LeadDelegateCost)
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property LeadDelegateCost_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("LeadDelegateCost", s)) Then
				s = Language.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property LeadDelegateCost_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("LeadDelegateCost")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' A lead delegate cost of 0 is hidden under Review.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.LeadDelegateCost = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property AdditionalInformationForm As System.Guid? Implements ILKEventViewModel.AdditionalInformationForm
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Same nullable pattern: a model without a form yields Nothing, which
				' AdditionalInformationForm_Visible hides under Review.
				If Me.LKEventModel.AdditionalInformationForm.HasValue Then
					Return Me.LKEventModel.AdditionalInformationForm
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property AdditionalInformationForm_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("AdditionalInformationForm", s)) Then
				s = Language.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.AdditionalInformationForm Is Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Capacity As Integer Implements ILKEventViewModel.Capacity
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return 1
			Else
				Return Me.LKEventModel.Capacity
			End If
		End Get
	End Property
	Public ReadOnly Property Capacity_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("Capacity", s)) Then
				s = Language.GetLanguageString("Capacity", "Capacity")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property Capacity_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Capacity")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Only a capacity of exactly 0 is hidden under Review; any other Integer, negative
				' ones included, stays visible.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.Capacity = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Threshold As Integer Implements ILKEventViewModel.Threshold
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return 1
			Else
				Return Me.LKEventModel.Threshold
			End If
		End Get
	End Property
	Public ReadOnly Property Threshold_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("Threshold", s)) Then
				s = Language.GetLanguageString("Threshold", "Threshold")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property Threshold_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Threshold")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Same zero rule as Capacity, applied to Threshold.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.Threshold = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property OverCapacityOption As Byte Implements ILKEventViewModel.OverCapacityOption
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				' The placeholder 2 is one of the two codes that OverCapacityOption_Formatted
				' names, so the designer shows "Allow".
				Return 2
			Else
				Return Me.LKEventModel.OverCapacityOption
			End If
		End Get
	End Property
	Public ReadOnly Property OverCapacityOption_Formatted As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetFormattedValue("OverCapacityOption", s)) Then
				' Only 2 and 3 have text; every other Byte, 0 and 1 included, gives "". No Nothing
				' check is needed, because a Byte always has a value.
				Select Case Me.OverCapacityOption
					Case 2 : s = "Allow"
					Case 3 : s = "Add to waiting list"
					Case Else : s = ""
				End Select
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property OverCapacityOption_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("OverCapacityOption", s)) Then
				s = Language.GetLanguageString("OverCapacityOption", "Over Capacity Option")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property OverCapacityOption_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("OverCapacityOption")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Review always shows this field, even for a code that formats to "".
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property LedgerCode As System.Guid Implements ILKEventViewModel.LedgerCode
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKEventModel.LedgerCode
			End If
		End Get
	End Property
	Public ReadOnly Property LedgerCode_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("LedgerCode", s)) Then
				s = Language.GetLanguageString("LedgerCode", "Ledger Code")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property LedgerCode_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("LedgerCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' LedgerCode is a non-nullable Guid, so Review always shows it.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property EventStatus As String Implements ILKEventViewModel.EventStatus
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				' The placeholder status "C" formats as "Cancelled", giving the designer a
				' non-empty status line.
				Return "C"
			Else
				Return Me.LKEventModel.EventStatus
			End If
		End Get
	End Property
	Public ReadOnly Property EventStatus_Formatted As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetFormattedValue("EventStatus", s)) Then
				If Me.EventStatus Is Nothing Then Return ""
				' C maps to Cancelled, L to Live and P to Pending. As with Frequency, a Nothing
				' status has already returned "", and any unlisted code gives "".
				Select Case Me.EventStatus
					Case "C" : s = "Cancelled"
					Case "L" : s = "Live"
					Case "P" : s = "Pending"
					Case Else : s = ""
				End Select
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property EventStatus_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("EventStatus", s)) Then
				s = Language.GetLanguageString("EventStatus", "Event Status")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property EventStatus_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EventStatus")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Review tests the raw status code, so an unlisted non-empty code stays visible
				' with an empty formatted value.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.EventStatus = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property ActivityCancelReason As System.Guid? Implements ILKEventViewModel.ActivityCancelReason
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Same nullable pattern: no cancel reason on the model yields Nothing, and the
				' field is hidden under Review.
				If Me.LKEventModel.ActivityCancelReason.HasValue Then
					Return Me.LKEventModel.ActivityCancelReason
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property ActivityCancelReason_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("ActivityCancelReason", s)) Then
				s = Language.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property ActivityCancelReason_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ActivityCancelReason")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.ActivityCancelReason Is Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property CreatedBy As System.Guid? Implements ILKEventViewModel.CreatedBy
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Same nullable pattern for the creator; under Review it shows only when a value
				' is set.
				If Me.LKEventModel.CreatedBy.HasValue Then
					Return Me.LKEventModel.CreatedBy
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property CreatedBy_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("CreatedBy", s)) Then
				s = Language.GetLanguageString("CreatedBy", "Created By")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property CreatedBy_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("CreatedBy")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.CreatedBy Is Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property ApprovedBy As System.Guid? Implements ILKEventViewModel.ApprovedBy
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Same nullable pattern for the approver; an unapproved record with no value is
				' hidden under Review.
				If Me.LKEventModel.ApprovedBy.HasValue Then
					Return Me.LKEventModel.ApprovedBy
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property ApprovedBy_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("ApprovedBy", s)) Then
				s = Language.GetLanguageString("ApprovedBy", "Approved By")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property ApprovedBy_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ApprovedBy")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.ApprovedBy Is Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property VATCode As System.Guid Implements ILKEventViewModel.VATCode
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKEventModel.VATCode
			End If
		End Get
	End Property
	Public ReadOnly Property VATCode_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("VATCode", s)) Then
				s = Language.GetLanguageString("VATCode", "VATCode")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property VATCode_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VATCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' VATCode is a non-nullable Guid, so Review always shows it.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property ApplicantsRequireApproval As Boolean Implements ILKEventViewModel.ApplicantsRequireApproval
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				' Boolean placeholders are False. Every Boolean field shows under Review whatever
				' its value, so a False flag is still displayed.
				Return False
			Else
				Return Me.LKEventModel.ApplicantsRequireApproval
			End If
		End Get
	End Property
	Public ReadOnly Property ApplicantsRequireApproval_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("ApplicantsRequireApproval", s)) Then
				s = Language.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property ApplicantsRequireApproval_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ApplicantsRequireApproval")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Review does not look at the flag, so the field is visible under Review for both
				' True and False.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property EvidenceRequired As Boolean Implements ILKEventViewModel.EvidenceRequired
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return False
			Else
				Return Me.LKEventModel.EvidenceRequired
			End If
		End Get
	End Property
	Public ReadOnly Property EvidenceRequired_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("EvidenceRequired", s)) Then
				s = Language.GetLanguageString("EvidenceRequired", "Evidence Required")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property EvidenceRequired_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EvidenceRequired")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property EvidenceDsc As String Implements ILKEventViewModel.EvidenceDsc
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				' The placeholder "(EvidenceDsc Value)" is non-empty, so the evidence text is
				' visible in the designer under Review.
				Return "(EvidenceDsc Value)"
			Else
				Return Me.LKEventModel.EvidenceDsc
			End If
		End Get
	End Property
	Public ReadOnly Property EvidenceDsc_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("EvidenceDsc", s)) Then
				s = Language.GetLanguageString("EvidenceDsc", "Evidence")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property EvidenceDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("EvidenceDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.EvidenceDsc = "" Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property PrimaryTeacherID As System.Guid? Implements ILKEventViewModel.PrimaryTeacherID
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Same nullable pattern: no teacher on the model yields Nothing, and
				' PrimaryTeacherID_Visible hides it under Review.
				If Me.LKEventModel.PrimaryTeacherID.HasValue Then
					Return Me.LKEventModel.PrimaryTeacherID
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property PrimaryTeacherID_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("PrimaryTeacherID", s)) Then
				s = Language.GetLanguageString("PrimaryTeacherID", "Primary Teacher ID")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property PrimaryTeacherID_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PrimaryTeacherID")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.PrimaryTeacherID Is Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property OpenDate As Date Implements ILKEventViewModel.OpenDate
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return New Date(2000, 1, 1)
			Else
				Return Me.LKEventModel.OpenDate
			End If
		End Get
	End Property
	Public ReadOnly Property OpenDate_Formatted As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetFormattedValue("OpenDate", s)) Then
				' Same culture and dd-MMM-yy pattern as the other dates; the placeholder renders
				' as 01-Jan-00 under an English UI culture.
				s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.OpenDate)
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property OpenDate_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("OpenDate", s)) Then
				s = Language.GetLanguageString("OpenDate", "Open Date")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property OpenDate_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("OpenDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' As with StartDate, only the default Date value hides the open date under Review.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.OpenDate = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property CloseDate As Date Implements ILKEventViewModel.CloseDate
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return New Date(2000, 1, 1)
			Else
				Return Me.LKEventModel.CloseDate
			End If
		End Get
	End Property
	Public ReadOnly Property CloseDate_Formatted As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetFormattedValue("CloseDate", s)) Then
				' Same date pattern and culture as OpenDate_Formatted.
				s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CloseDate)
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property CloseDate_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("CloseDate", s)) Then
				s = Language.GetLanguageString("CloseDate", "Close Date")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property CloseDate_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("CloseDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' A close date equal to the default Date value is hidden under Review; any other
				' date is shown.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.CloseDate = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property OfferInstallments As Boolean Implements ILKEventViewModel.OfferInstallments
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return False
			Else
				Return Me.LKEventModel.OfferInstallments
			End If
		End Get
	End Property
	Public ReadOnly Property OfferInstallments_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("OfferInstallments", s)) Then
				s = Language.GetLanguageString("OfferInstallments", "Offer Installments")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property OfferInstallments_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("OfferInstallments")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Boolean flag: Review shows it whatever its value.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property PaymentDueBy As Date Implements ILKEventViewModel.PaymentDueBy
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return New Date(2000, 1, 1)
			Else
				Return Me.LKEventModel.PaymentDueBy
			End If
		End Get
	End Property
	Public ReadOnly Property PaymentDueBy_Formatted As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetFormattedValue("PaymentDueBy", s)) Then
				' Same dd-MMM-yy pattern in the UI culture as the event dates.
				s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDueBy)
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property PaymentDueBy_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("PaymentDueBy", s)) Then
				s = Language.GetLanguageString("PaymentDueBy", "Payment Due By")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property PaymentDueBy_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PaymentDueBy")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Only the default Date value hides the payment due date under Review.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : If Me.PaymentDueBy = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property RequestExperience As Boolean Implements ILKEventViewModel.RequestExperience
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return False
			Else
				Return Me.LKEventModel.RequestExperience
			End If
		End Get
	End Property
	Public ReadOnly Property RequestExperience_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("RequestExperience", s)) Then
				s = Language.GetLanguageString("RequestExperience", "Request Experience")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property RequestExperience_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("RequestExperience")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Boolean flag: Review shows it whatever its value.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property RequestReason As Boolean Implements ILKEventViewModel.RequestReason
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return False
			Else
				Return Me.LKEventModel.RequestReason
			End If
		End Get
	End Property
	Public ReadOnly Property RequestReason_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("RequestReason", s)) Then
				s = Language.GetLanguageString("RequestReason", "Request Reason")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property RequestReason_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("RequestReason")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Boolean flag: Review shows it whatever its value.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property ImageExists As Boolean Implements ILKEventViewModel.ImageExists
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return False
			Else
				' Passed straight through from the model; the view model holds no image data of
				' its own.
				Return Me.LKEventModel.ImageExists
			End If
		End Get
	End Property
	Public ReadOnly Property ImageExists_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("ImageExists", s)) Then
				s = Language.GetLanguageString("ImageExists", "Image Exists")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property ImageExists_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ImageExists")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>
	''' Overrides the base Archive property so it reads the loaded event's flag; in design mode or
	''' with no model it reports False.
	''' </summary>
	Public Overrides ReadOnly Property Archive As Boolean
		Get
			If Bootstrapper.isDesignMode OrElse Me.LKEventModel Is Nothing Then
				Return False
			Else
				Return Me.LKEventModel.Archive
			End If
		End Get
	End Property
	Public ReadOnly Property Archive_Label As String
		Get
			Dim s As String = ""
			If Not (Me.UserGetLabelDsc("Archive", s)) Then
				s = Language.GetLanguageString("Archive", "Archive")
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow : Return True
				' Review shows the archive flag whatever its value.
				Case TortenixCoreEnums.CheckVisibilityEnum.Review : Return True
			End Select
			Return False
		End Get
	End Property
	Public Overrides ReadOnly Property AbbrvDsc As String
		Get
			Dim Abbrv As String
			' GetAbbrv, from the base class, is consulted first. Only when its result is "" or
			' Nothing does CoreFunctions.GetAbbreviation run on DisplayName, which may itself fall
			' back to EventDsc. With no overrides and no model outside design mode, the
			' abbreviation is built from "(EventDsc Value)".
			Abbrv = Me.GetAbbrv
			If Abbrv = "" Then
				Abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
			End If
			Return Abbrv
		End Get
	End Property
	Public Overrides ReadOnly Property DisplayName As String
		Get
			Dim DispName As String
			' GetDisplayName, from the base class, takes precedence. When it returns "" or
			' Nothing, EventDsc is used, so the name tracks the loaded event's description, or its
			' placeholder when no model is present.
			DispName = Me.GetDisplayName
			If DispName = "" Then
				DispName = Me.EventDsc
			End If
			Return DispName
		End Get
	End Property
#End Region

#Region "Get item"
	''' <summary>
	''' Retrieves the item matching the ID and loads it into this ViewModel.
	''' </summary>
	''' <param name="ID">ID to match</param>
	''' <returns>ServerReplyContext class</returns>
	Public Async Function GetItem(ByVal ID As System.Guid) As System.Threading.Tasks.Task(Of ServerReplyContext)
		' A new EventProxy is created for each call, so each load issues its own lookup.
		Dim ep As New EventProxy()
		Dim retModel As ServerLKModelReplyContext(Of LKEventModel)
		' EventLookupItemAsync is awaited with the requested ID and False as its second argument.
		' Nothing in this view model changes until the reply arrives.
		retModel = Await ep.EventLookupItemAsync(ID, False)
		' On failure, the reply is converted with ToServerReplyContext and returned before the
		' model is touched. A failed load therefore leaves any previously loaded event, and every
		' getter that reads it, unchanged.
		If Not retModel.Success Then
			Return retModel.ToServerReplyContext
		End If
		' Only on success is the model replaced. From here every value getter reads this instance,
		' and a Nothing Model would put them back on their placeholders.
		Me.LKEventModel = retModel.Model
		' Success returns a newly constructed ServerReplyContext rather than converting retModel,
		' so the caller gets a fresh context instead of the lookup's own reply.
		Return New ServerReplyContext()
	End Function
#End Region

End Class
