' Wraps one LKGroupModel record for data binding. Each field of the record gets a value property,
' a _Label property and a _Visible property, and a few fields also get a _Formatted property.
' Value getters read LKGroupModel, but return fixed literals when Bootstrapper.isDesignMode is set
' or no model is assigned, so bindings never dereference a null model. Labels, formatted text and
' visibility first consult the UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility
' hooks, then fall back to built-in rules. GetItem fills LKGroupModel through GroupProxy, and
' DisplayName and AbbrvDsc derive from GroupDsc when no override text is supplied.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Zendevio.ViewModels

''' <summary>
''' Members marked Implements satisfy ILKGroupViewModel. ID, Archive, AbbrvDsc and DisplayName
''' override LKBaseViewModel, so base-class code that reads them gets the group-specific values.
''' </summary>
Public Class LKGroupViewModel
	Inherits LKBaseViewModel
	Implements ILKGroupViewModel

	''' <summary>
	''' GetItem sets this after a successful lookup, and callers may also set it directly. While it
	''' is Nothing, every value getter below returns its fixed fallback instead of throwing.
	''' </summary>
	Public Property LKGroupModel As LKGroupModel Implements ILKGroupViewModel.LKGroupModel

	Public Overrides ReadOnly Property ID As System.Guid
		Get
			' OrElse short-circuits, so the Nothing check runs only outside design mode.
			' Me.LKGroupModel is dereferenced only after both checks fail. In design mode the
			' fixed Guid is returned even when a model is assigned.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.LKGroupModel.ID
		End Get
	End Property
	''' <summary>
	''' GroupID is a separate field of the model from ID. It is not part of the interface, so it is
	''' reachable only when bound through this class.
	''' </summary>
	Public ReadOnly Property GroupID As System.Guid
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.LKGroupModel.GroupID
		End Get
	End Property
	Public ReadOnly Property GroupID_Label As String
		Get
			' UserLabel starts empty and is handed to UserGetLabelDsc. When that call returns
			' True, whatever UserLabel then holds is returned unchanged. Otherwise GetTextString
			' looks the text up by field name and is passed "Group ID" as its default.
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("GroupID", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("GroupID", "Group ID")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property GroupID_Visible As Boolean
		Get
			' The hook's enum decides visibility. Hide and Show are unconditional, CodeDefined
			' falls back to this property's own rule, and any other enum value hides the field.
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("GroupID")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				' GroupID has no emptiness rule, so CodeDefined always shows it.
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property GroupDsc As String Implements ILKGroupViewModel.GroupDsc
		Get
			' Design mode or a missing model yields fixed literal text rather than Nothing. The
			' CodeDefined test in GroupDsc_Visible therefore sees a non-empty value and shows the
			' field.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return "(GroupDsc Value)"
			Return Me.LKGroupModel.GroupDsc
		End Get
	End Property
	Public ReadOnly Property GroupDsc_Label As String
		Get
			Dim UserLabel As String = ""
			' The key "GroupDsc" is used both for the hook and for the text lookup, with "Group"
			' as the default. Renaming the key changes which stored label is found.
			If (Not UserGetLabelDsc("GroupDsc", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("GroupDsc", "Group")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property GroupDsc_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("GroupDsc")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' In VB, comparing Nothing to "" with = gives True, so both a null and an
					' empty description hide the field. A single space is not equal to "" and
					' still shows.
					If (Me.GroupDsc = "") Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property FullDsc As String Implements ILKGroupViewModel.FullDsc
		Get
			' The design-mode literal here is what DisplayName and the label-free bindings would
			' show on a design surface.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return "(FullDsc Value)"
			Return Me.LKGroupModel.FullDsc
		End Get
	End Property
	Public ReadOnly Property FullDsc_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("FullDsc", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("FullDsc", "Full")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property FullDsc_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("FullDsc")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' The rule matches GroupDsc_Visible: Nothing or "" hides the field under
					' CodeDefined, and any other text shows it.
					If (Me.FullDsc = "") Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Audience As String Implements ILKGroupViewModel.Audience
		Get
			' Same fallback pattern as the other string fields, so Audience_Visible shows the
			' field in design mode under CodeDefined.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return "(Audience Value)"
			Return Me.LKGroupModel.Audience
		End Get
	End Property
	Public ReadOnly Property Audience_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("Audience", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("Audience", "Audience")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property Audience_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Audience")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' An Audience that is Nothing compares equal to "" here, so a record without
					' audience text hides the field unless the hook returns Show.
					If (Me.Audience = "") Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property MinimumRequirements As String Implements ILKGroupViewModel.MinimumRequirements
		Get
			' Returns the model text unchanged. Trimming or null handling is left to the model, so
			' whitespace-only text is shown as is.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return "(MinimumRequirements Value)"
			Return Me.LKGroupModel.MinimumRequirements
		End Get
	End Property
	Public ReadOnly Property MinimumRequirements_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("MinimumRequirements", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property MinimumRequirements_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("MinimumRequirements")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' Same empty-string rule as the other text fields: hidden for Nothing or "",
					' shown for any other value.
					If (Me.MinimumRequirements = "") Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Instructions As String Implements ILKGroupViewModel.Instructions
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return "(Instructions Value)"
			' The design literal is non-empty, so Instructions_Visible shows the field on a design
			' surface under CodeDefined.
			Return Me.LKGroupModel.Instructions
		End Get
	End Property
	Public ReadOnly Property Instructions_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("Instructions", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("Instructions", "Instructions")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property Instructions_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Instructions")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' Hides only when Instructions equals ""; Nothing also compares equal under VB
					' string comparison.
					If (Me.Instructions = "") Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Genre As System.Guid? Implements ILKGroupViewModel.Genre
		Get
			' In design mode or with no model, the nullable result holds a parsed Guid. HasValue
			' is therefore True, and Genre_Visible under CodeDefined shows the field.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Outside the fallback the result mirrors the model: its Guid when present, Nothing
			' otherwise.
			If Me.LKGroupModel.Genre.HasValue Then Return Me.LKGroupModel.Genre
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property Genre_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("Genre", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("Genre", "Genre")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property Genre_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Genre")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' This reads the Genre property rather than the model, so the design-mode and
					' no-model fallback count as having a value.
					If (Not Me.Genre.HasValue) Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Chargeable As Boolean Implements ILKGroupViewModel.Chargeable
		Get
			' A Boolean has no empty state, so the fallback is simply False.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return False
			Return Me.LKGroupModel.Chargeable
		End Get
	End Property
	Public ReadOnly Property Chargeable_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("Chargeable", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("Chargeable", "Chargeable")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property Chargeable_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Chargeable")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' CodeDefined shows Chargeable whether it is True or False, because there is
					' nothing to treat as empty.
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ActivityRate As System.Guid? Implements ILKGroupViewModel.ActivityRate
		Get
			' The same nullable fallback as Genre: a parsed Guid with HasValue True, so
			' ActivityRate_Visible shows the field in design mode.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Me.LKGroupModel.ActivityRate.HasValue Then Return Me.LKGroupModel.ActivityRate
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property ActivityRate_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("ActivityRate", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property ActivityRate_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' Hidden under CodeDefined only when the model has no ActivityRate.
					If (Not Me.ActivityRate.HasValue) Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property EnrolmentFee As Decimal Implements ILKGroupViewModel.EnrolmentFee
		Get
			' The fallback is 1, not 0, so EnrolmentFee_Visible shows the field under CodeDefined
			' and EnrolmentFee_Formatted renders 1 as currency.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return 1
			Return Me.LKGroupModel.EnrolmentFee
		End Get
	End Property
	Public ReadOnly Property EnrolmentFee_Formatted As String
		Get
			Dim UserFormat As String = ""
			' The fallback uses the "c" format with the current culture. For example, 12.5 becomes
			' "£12.50" under en-GB and "$12.50" under en-US. A True result from the hook returns
			' its text unchanged.
			If (Not UserGetFormattedValue("EnrolmentFee", UserFormat)) Then UserFormat = String.Format("{0:c}", Me.EnrolmentFee)
			Return UserFormat
		End Get
	End Property
	Public ReadOnly Property EnrolmentFee_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("EnrolmentFee", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("EnrolmentFee", "Enrolment Fee")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property EnrolmentFee_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("EnrolmentFee")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' The literal 0 is widened to Decimal. Decimal equality ignores scale, so a
					' stored 0.00 also hides the field under CodeDefined.
					If Me.EnrolmentFee = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property VATCode As System.Guid? Implements ILKGroupViewModel.VATCode
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The nullable pass-through matches Genre, and the same design-mode Guid makes
			' VATCode_Visible show the field.
			If Me.LKGroupModel.VATCode.HasValue Then Return Me.LKGroupModel.VATCode
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property VATCode_Label As String
		Get
			Dim UserLabel As String = ""
			' The default label text is "VATCode" with no space, unlike most defaults here, which
			' are spaced words.
			If (Not UserGetLabelDsc("VATCode", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("VATCode", "VATCode")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property VATCode_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VATCode")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					If (Not Me.VATCode.HasValue) Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property GAEnabled As Boolean Implements ILKGroupViewModel.GAEnabled
		Get
			' The Boolean fallback is False. GAEnabled_Visible ignores the value, so the field
			' shows under CodeDefined either way.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return False
			Return Me.LKGroupModel.GAEnabled
		End Get
	End Property
	Public ReadOnly Property GAEnabled_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("GAEnabled", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("GAEnabled", "GAEnabled")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property GAEnabled_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("GAEnabled")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TeacherID As System.Guid? Implements ILKGroupViewModel.TeacherID
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' In design mode or with no model, TeacherID holds a parsed Guid. Otherwise it mirrors
			' the model's nullable value.
			If Me.LKGroupModel.TeacherID.HasValue Then Return Me.LKGroupModel.TeacherID
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property TeacherID_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("TeacherID", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property TeacherID_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' A group without a TeacherID hides this field under CodeDefined. An explicit
					' Show from the hook still displays it, empty.
					If (Not Me.TeacherID.HasValue) Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Department As System.Guid? Implements ILKGroupViewModel.Department
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The same nullable fallback as the other optional Guid fields, so Department_Visible
			' shows the field in design mode.
			If Me.LKGroupModel.Department.HasValue Then Return Me.LKGroupModel.Department
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property Department_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("Department", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("Department", "Department")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property Department_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Department")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					If (Not Me.Department.HasValue) Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property LedgerCode As System.Guid? Implements ILKGroupViewModel.LedgerCode
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Optional Guid pass-through: Nothing in the model stays Nothing here, which
			' LedgerCode_Visible uses to hide the field.
			If Me.LKGroupModel.LedgerCode.HasValue Then Return Me.LKGroupModel.LedgerCode
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property LedgerCode_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("LedgerCode", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property LedgerCode_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LedgerCode")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					If (Not Me.LedgerCode.HasValue) Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property CentreID As System.Guid Implements ILKGroupViewModel.CentreID
		Get
			' CentreID is a non-nullable Guid, so there is no HasValue test. CentreID_Visible
			' always shows it under CodeDefined.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.LKGroupModel.CentreID
		End Get
	End Property
	Public ReadOnly Property CentreID_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("CentreID", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("CentreID", "Centre ID")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property CentreID_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CentreID")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ServiceType As System.Guid Implements ILKGroupViewModel.ServiceType
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' ServiceType is also non-nullable, and ServiceType_Visible applies no emptiness rule
			' to it.
			Return Me.LKGroupModel.ServiceType
		End Get
	End Property
	Public ReadOnly Property ServiceType_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("ServiceType", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property ServiceType_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property StartDateOption As Byte Implements ILKGroupViewModel.StartDateOption
		Get
			' The fallback 1 makes StartDateOption_Formatted show "Start anytime" in design mode
			' or with no model.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return 1
			Return Me.LKGroupModel.StartDateOption
		End Get
	End Property
	Public ReadOnly Property StartDateOption_Formatted As String
		Get
			Dim UserFormat As String = ""
			If (Not UserGetFormattedValue("StartDateOption", UserFormat)) Then
				' Byte codes map 1 to "Start anytime" and 2 to "Start of Term". Any other value,
				' including 0, gives empty text.
				Select Case Me.StartDateOption
					Case 1
						UserFormat = "Start anytime"
					Case 2
						UserFormat = "Start of Term"
					Case Else
						UserFormat = ""
				End Select
			End If
			Return UserFormat
		End Get
	End Property
	Public ReadOnly Property StartDateOption_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("StartDateOption", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("StartDateOption", "Start Date Option")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property StartDateOption_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("StartDateOption")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' Visibility does not depend on the code, so a value such as 0 shows the field
					' with empty formatted text under CodeDefined.
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property AgeFrom As Byte Implements ILKGroupViewModel.AgeFrom
		Get
			' AgeFrom and AgeTo both fall back to 1, so a design surface shows a range of 1 to 1.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return 1
			Return Me.LKGroupModel.AgeFrom
		End Get
	End Property
	Public ReadOnly Property AgeFrom_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("AgeFrom", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("AgeFrom", "Age From")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property AgeFrom_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AgeFrom")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property AgeTo As Byte Implements ILKGroupViewModel.AgeTo
		Get
			' Returned as the model's Byte unchanged, so values range from 0 to 255. No ordering
			' against AgeFrom is applied here.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return 1
			Return Me.LKGroupModel.AgeTo
		End Get
	End Property
	Public ReadOnly Property AgeTo_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("AgeTo", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("AgeTo", "Age To")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property AgeTo_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AgeTo")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property IncludeInCatalog As Boolean Implements ILKGroupViewModel.IncludeInCatalog
		Get
			' The Boolean fallback is False, so a group with no loaded model reads as not
			' included.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return False
			Return Me.LKGroupModel.IncludeInCatalog
		End Get
	End Property
	Public ReadOnly Property IncludeInCatalog_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("IncludeInCatalog", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("IncludeInCatalog", "Include In Catalog")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property IncludeInCatalog_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IncludeInCatalog")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ActivitySection As System.Guid? Implements ILKGroupViewModel.ActivitySection
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The same nullable fallback as the other optional Guid fields.
			' ActivitySection_Visible hides the field only when the model value is Nothing.
			If Me.LKGroupModel.ActivitySection.HasValue Then Return Me.LKGroupModel.ActivitySection
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property ActivitySection_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("ActivitySection", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property ActivitySection_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivitySection")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					If (Not Me.ActivitySection.HasValue) Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ActivityLevel As System.Guid? Implements ILKGroupViewModel.ActivityLevel
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Mirrors the model's nullable ActivityLevel outside design mode, and returns the
			' parsed Guid otherwise.
			If Me.LKGroupModel.ActivityLevel.HasValue Then Return Me.LKGroupModel.ActivityLevel
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property ActivityLevel_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("ActivityLevel", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property ActivityLevel_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityLevel")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					If (Not Me.ActivityLevel.HasValue) Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property InstallmentOption As String Implements ILKGroupViewModel.InstallmentOption
		Get
			' The fallback "F" maps to "Payment in Full" in InstallmentOption_Formatted.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return "F"
			Return Me.LKGroupModel.InstallmentOption
		End Get
	End Property
	Public ReadOnly Property InstallmentOption_Formatted As String
		Get
			Dim UserFormat As String = ""
			If (Not UserGetFormattedValue("InstallmentOption", UserFormat)) Then
				' A Nothing option yields empty text without entering the Select.
				If (Me.InstallmentOption Is Nothing) Then
					UserFormat = ""
				Else
					' Matching is exact and, under the default Option Compare Binary,
					' case-sensitive. Values such as "f" or "F " fall to Case Else and give empty
					' text.
					Select Case Me.InstallmentOption
						Case "F" : UserFormat = "Payment in Full"
						Case "M" : UserFormat = "Payment over 10 Months"
						Case "T" : UserFormat = "Payment per Term"
						Case Else : UserFormat = ""
					End Select
				End If
			End If
			Return UserFormat
		End Get
	End Property
	Public ReadOnly Property InstallmentOption_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("InstallmentOption", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("InstallmentOption", "Installment Option")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property InstallmentOption_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("InstallmentOption")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					' Nothing and "" hide the field under CodeDefined. An unknown code such as "X"
					' still shows, even though its formatted text is empty.
					If (Me.InstallmentOption = "") Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ImageExists As Boolean Implements ILKGroupViewModel.ImageExists
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return False
			' The Boolean fallback is False. ImageExists_Visible shows the field under CodeDefined
			' regardless of the value.
			Return Me.LKGroupModel.ImageExists
		End Get
	End Property
	Public ReadOnly Property ImageExists_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("ImageExists", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property ImageExists_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ImageExists")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property UsePart As Boolean Implements ILKGroupViewModel.UsePart
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return False
			' UsePart and UseMemberNo both fall back to False, and both show under CodeDefined
			' regardless of their value.
			Return Me.LKGroupModel.UsePart
		End Get
	End Property
	Public ReadOnly Property UsePart_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("UsePart", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("UsePart", "Use Part")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property UsePart_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("UsePart")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property UseMemberNo As Boolean Implements ILKGroupViewModel.UseMemberNo
		Get
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return False
			Return Me.LKGroupModel.UseMemberNo
		End Get
	End Property
	Public ReadOnly Property UseMemberNo_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("UseMemberNo", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("UseMemberNo", "Use Member No")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property UseMemberNo_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("UseMemberNo")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public Overrides ReadOnly Property Archive As Boolean
		Get
			' This overrides the base Archive. With no model or in design mode it is False.
			If Bootstrapper.isDesignMode OrElse LKGroupModel Is Nothing Then Return False
			Return Me.LKGroupModel.Archive
		End Get
	End Property
	''' <summary>
	''' A group can be picked for a new membership while it is not archived.
	''' </summary>
	Public ReadOnly Property IsAvailable As Boolean
		Get
			' Because Archive falls back to False, IsAvailable is True both in design mode and
			' before any model is loaded.
			Return Not Archive
		End Get
	End Property
	Public ReadOnly Property Archive_Label As String
		Get
			Dim UserLabel As String = ""
			If (Not UserGetLabelDsc("Archive", UserLabel)) Then UserLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
			Return UserLabel
		End Get
	End Property
	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Archive")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide  ' Always hide field.
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show  ' Always show field.
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CodeDefined
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property AbbrvDsc As String
		Get
			' GetAbbrv supplies override text. Only an empty result triggers the derived
			' abbreviation, and Nothing also compares equal to "".
			Dim UserAbbrv As String = GetAbbrv()
			If UserAbbrv = "" Then
				' The abbreviation is derived from DisplayName, which may itself fall back to
				' GroupDsc. With no overrides, it therefore comes from the group description, or
				' from GroupDsc's design literal.
				UserAbbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
			End If
			Return UserAbbrv
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' Override text from GetDisplayName wins when it is not empty.
			Dim UserDisplay As String = GetDisplayName()
			If UserDisplay = "" Then
				' Falling back to GroupDsc means a group with an empty description and no override
				' shows an empty display name, and AbbrvDsc is built from that empty text.
				UserDisplay = Me.GroupDsc
			End If
			Return UserDisplay
		End Get
	End Property

	''' <summary>
	''' Loads the group with the given ID through a new GroupProxy. LKGroupModel is replaced only on
	''' success. A failed reply is converted and returned, leaving the current model as it was, so
	''' the properties keep showing prior data or their fallbacks.
	''' </summary>
	Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		Dim prox As New GroupProxy
		Dim ret As ServerLKModelReplyContext(Of LKGroupModel) = Await prox.GroupLookupItemAsync(ID, False)
		' ret is dereferenced directly, so GroupLookupItemAsync must return a reply object. On
		' failure its own ToServerReplyContext result is passed back to the caller.
		If (Not ret.Success) Then Return ret.ToServerReplyContext()
		' The model is swapped before returning, so callers that await GetItem can read the value
		' properties immediately afterward.
		Me.LKGroupModel = ret.Model
		' On success a freshly constructed ServerReplyContext is returned rather than the proxy's
		' reply.
		Return New ServerReplyContext()
	End Function

End Class
