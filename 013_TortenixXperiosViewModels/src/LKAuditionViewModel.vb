' Presents one audition record to a data-bound view: each field of the wrapped LKAuditionModel is
' exposed as a read-only value plus companion _Label and _Visible properties, and for some fields
' a _Formatted one. Value getters read the model stored in the base class's LKBaseModel slot. They
' return fixed values instead when the Bootstrapper reports design mode or no model is attached
' yet. Label, visibility and formatting getters first consult base-class hooks keyed by the field
' name string and use their own built-in text or rules when the hook supplies nothing.
' EnsureItemLoadedAsync fills the model from the audition data proxy, and the LKAuditionModel
' setter raises the change notification that bindings react to.
Imports System.Threading.Tasks
Imports SkiaSharp
Imports Tortenix.Xperios.Models
Imports System.Diagnostics
Imports Tortenix.Xperios.Core


''' <summary>
''' ID, Archive and DisplayName override base-class members, so code that handles the base view
''' model reads the audition's own values through them; every other member here is specific to
''' audition records.
''' </summary>
Public Class LKAuditionViewModel
	Inherits LKBaseViewModel
	Implements ILKAuditionViewModel


	''' <summary>
	''' Nothing is loaded here, so the model stays Nothing until the LKAuditionModel setter or
	''' EnsureItemLoadedAsync supplies one, and until then every value getter takes its fixed-value
	''' branch.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' The model is not held in a field of this class; it is read from and written to the base
	''' class's LKBaseModel, so the base class and this typed property always see the same instance.
	''' </summary>
	Public Property LKAuditionModel() As LKAuditionModel Implements ILKAuditionViewModel.LKAuditionModel
		Get
			Return LKBaseModel
		End Get
		Set(value As LKAuditionModel)
			LKBaseModel = value
			' Raised after the assignment so listeners that react to the event already read the
			' new model through the getter.
			RaisePropertyChanged("LKAuditionModel")
		End Set
	End Property

	''' <summary>
	''' Overrides the base ID so shared code that identifies items by Guid gets the audition's own
	''' ID, and gets the all-zero Guid in design mode or while no model is attached.
	''' </summary>
	Public Overrides ReadOnly Property ID() As Guid
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			Return LKAuditionModel.ID
		End Get
	End Property


	''' <summary>
	''' Label lookup pattern used by every _Label property: UserGetLabelDsc is asked for a label
	''' under the field key, and when it returns True the text it placed in tLabel is shown; when it
	''' returns False, XperiosLanguage.GetLanguageString is called with the same key and an English
	''' default as its second argument.
	''' </summary>
	Public ReadOnly Property Audition_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("Audition", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("Audition", "Audition")
			End If
			Return tLabel
		End Get
	End Property

	''' <summary>
	''' Visibility pattern used by every _Visible property: the hook result Hide forces False and
	''' Show forces True, while Notspecified applies the property's own default rule, which here is
	''' always visible.
	''' </summary>
	Public ReadOnly Property Audition_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Audition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			' Reached only when the hook returns an enum value not listed above, in which case the
			' field is hidden.
			Return False
		End Get
	End Property


	''' <summary>
	''' Value pattern used by every field getter: design mode or a missing model returns a fixed
	''' value, so the view never dereferences a Nothing model; otherwise the model's value is passed
	''' through unchanged.
	''' </summary>
	Public ReadOnly Property AuditionDsc() As String Implements ILKAuditionViewModel.AuditionDsc
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return "(AuditionDsc Value)"
			End If
			Return LKAuditionModel.AuditionDsc
		End Get
	End Property

	Public ReadOnly Property AuditionDsc_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("AuditionDsc", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
			End If
			Return tLabel
		End Get
	End Property

	''' <summary>
	''' With no hook override, the description is shown only when it has text.
	''' </summary>
	Public ReadOnly Property AuditionDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AuditionDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' In Visual Basic the = operator treats a Nothing string as equal to "", so a
					' description that is Nothing hides the field just as an empty one does, and a
					' single space would still show it.
					If (AuditionDsc = "") Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property AuditionCode() As String Implements ILKAuditionViewModel.AuditionCode
		Get
			' In design mode this returns fixed text, which is non-empty, so AuditionCode_Visible
			' shows the field in the designer under the Notspecified rule.
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return "(AuditionCode Value)"
			End If
			Return LKAuditionModel.AuditionCode
		End Get
	End Property

	Public ReadOnly Property AuditionCode_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("AuditionCode", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("AuditionCode", "Audition Code")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property AuditionCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AuditionCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Same emptiness rule as AuditionDsc_Visible: Nothing or "" hides the code
					' unless the hook says Show.
					If (AuditionCode = "") Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property ServiceType() As Guid Implements ILKAuditionViewModel.ServiceType
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			Return LKAuditionModel.ServiceType
		End Get
	End Property

	Public ReadOnly Property ServiceType_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("ServiceType", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			End If
			Return tLabel
		End Get
	End Property

	''' <summary>
	''' A Guid field has no empty test here, so under Notspecified it is visible even when it holds
	''' the all-zero Guid.
	''' </summary>
	Public ReadOnly Property ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' The design-mode date is produced by parsing a text date with CDate, which means the parse
	''' follows the current culture's date rules.
	''' </summary>
	Public ReadOnly Property StartDate() As Date Implements ILKAuditionViewModel.StartDate
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return CDate("01-Jan-2000")
			End If
			Return LKAuditionModel.StartDate
		End Get
	End Property

	''' <summary>
	''' Formatting pattern used by the _Formatted properties: UserGetFormattedValue may supply the
	''' display text through tFormattedValue; if it returns False, the date is written as a
	''' two-digit day, abbreviated month name and two-digit year, with the month name taken from the
	''' current UI culture.
	''' </summary>
	Public ReadOnly Property StartDate_Formatted As String
		Get
			Dim tFormattedValue As String = ""
			If (Not UserGetFormattedValue("StartDate", tFormattedValue)) Then
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
			End If
			Return tFormattedValue
		End Get
	End Property

	Public ReadOnly Property StartDate_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("StartDate", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property StartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Comparing a Date to Nothing compares it with Date.MinValue, so an unset date
					' hides the field under Notspecified, while the design-mode date is not
					' MinValue and stays visible.
					If (StartDate = Nothing) Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property EndDate() As Date Implements ILKAuditionViewModel.EndDate
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return CDate("01-Jan-2000")
			End If
			Return LKAuditionModel.EndDate
		End Get
	End Property

	Public ReadOnly Property EndDate_Formatted As String
		Get
			Dim tFormattedValue As String = ""
			If (Not UserGetFormattedValue("EndDate", tFormattedValue)) Then
				' Same day-month-year pattern as StartDate_Formatted, applied to EndDate with the
				' current UI culture.
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
			End If
			Return tFormattedValue
		End Get
	End Property

	Public ReadOnly Property EndDate_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("EndDate", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property EndDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EndDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An EndDate still at Date.MinValue counts as not set and hides the field
					' unless the hook says Show.
					If (EndDate = Nothing) Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' Like ServiceType, returned as a plain Guid and shown under Notspecified regardless of its
	''' value.
	''' </summary>
	Public ReadOnly Property AcademicYear() As Guid Implements ILKAuditionViewModel.AcademicYear
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			Return LKAuditionModel.AcademicYear
		End Get
	End Property

	Public ReadOnly Property AcademicYear_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("AcademicYear", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property AcademicYear_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property FullDsc() As String Implements ILKAuditionViewModel.FullDsc
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return "(FullDsc Value)"
			End If
			Return LKAuditionModel.FullDsc
		End Get
	End Property

	Public ReadOnly Property FullDsc_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("FullDsc", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("FullDsc", "Full")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property FullDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FullDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Nothing or "" hides the full description under Notspecified, following the
					' same string rule as AuditionDsc_Visible.
					If (FullDsc = "") Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property Audience() As String Implements ILKAuditionViewModel.Audience
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return "(Audience Value)"
			End If
			Return LKAuditionModel.Audience
		End Get
	End Property

	Public ReadOnly Property Audience_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("Audience", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("Audience", "Audience")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property Audience_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Audience")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An Audience that is Nothing or "" hides the field under Notspecified.
					If (Audience = "") Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' Nullable Guid pattern: the design-mode branch returns a real Guid converted to Guid?, so
	''' HasValue is True there and ActivitySection_Visible shows the field in the designer.
	''' </summary>
	Public ReadOnly Property ActivitySection() As Guid? Implements ILKAuditionViewModel.ActivitySection
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' By this point the model is known to be non-Nothing, so this test only decides
			' between passing the model's value through and returning an empty Guid?.
			If (LKAuditionModel IsNot Nothing AndAlso LKAuditionModel.ActivitySection.HasValue) Then
				Return LKAuditionModel.ActivitySection
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public ReadOnly Property ActivitySection_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("ActivitySection", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property ActivitySection_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivitySection")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' For nullable fields the Notspecified rule tests HasValue: a section that is
					' not set hides the field, while any Guid, including the all-zero one, shows
					' it.
					If (Not ActivitySection.HasValue) Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' Same nullable pattern as ActivitySection: the design-mode value has a value, and a model
	''' without a level yields an empty Guid?.
	''' </summary>
	Public ReadOnly Property ActivityLevel() As Guid? Implements ILKAuditionViewModel.ActivityLevel
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			If (LKAuditionModel IsNot Nothing AndAlso LKAuditionModel.ActivityLevel.HasValue) Then
				Return LKAuditionModel.ActivityLevel
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public ReadOnly Property ActivityLevel_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("ActivityLevel", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property ActivityLevel_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityLevel")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A level that is not set hides the field under Notspecified.
					If (Not ActivityLevel.HasValue) Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property MinimumRequirements() As String Implements ILKAuditionViewModel.MinimumRequirements
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return "(MinimumRequirements Value)"
			End If
			Return LKAuditionModel.MinimumRequirements
		End Get
	End Property

	Public ReadOnly Property MinimumRequirements_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("MinimumRequirements", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property MinimumRequirements_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MinimumRequirements")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' MinimumRequirements that is Nothing or "" hides the field under
					' Notspecified.
					If (MinimumRequirements = "") Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property Instructions() As String Implements ILKAuditionViewModel.Instructions
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return "(Instructions Value)"
			End If
			Return LKAuditionModel.Instructions
		End Get
	End Property

	Public ReadOnly Property Instructions_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("Instructions", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property Instructions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Instructions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Instructions that are Nothing or "" hide the field under Notspecified.
					If (Instructions = "") Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' Ages are Byte values, so they range from 0 to 255; the design-mode value is 1.
	''' </summary>
	Public ReadOnly Property AgeFrom() As Byte Implements ILKAuditionViewModel.AgeFrom
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return 1
			End If
			Return LKAuditionModel.AgeFrom
		End Get
	End Property

	Public ReadOnly Property AgeFrom_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("AgeFrom", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property AgeFrom_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AgeFrom")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Ages have no emptiness test, so an age of 0 is still shown under
					' Notspecified.
					Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property AgeTo() As Byte Implements ILKAuditionViewModel.AgeTo
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return 1
			End If
			Return LKAuditionModel.AgeTo
		End Get
	End Property

	Public ReadOnly Property AgeTo_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("AgeTo", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("AgeTo", "Age To")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property AgeTo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AgeTo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' Cost is a Decimal; the design-mode value 1 is non-zero, so Cost_Visible shows the field in
	''' the designer.
	''' </summary>
	Public ReadOnly Property Cost() As Decimal Implements ILKAuditionViewModel.Cost
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return 1
			End If
			Return LKAuditionModel.Cost
		End Get
	End Property

	Public ReadOnly Property Cost_Formatted As String
		Get
			Dim tFormattedValue As String = ""
			If (Not UserGetFormattedValue("Cost", tFormattedValue)) Then
				' Without a hook override, the "c" format writes the amount as currency using the
				' thread's current culture; for example, 1234.5 under en-US becomes $1,234.50.
				Return String.Format("{0:c}", Cost)
			End If
			Return tFormattedValue
		End Get
	End Property

	Public ReadOnly Property Cost_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("Cost", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("Cost", "Cost")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property Cost_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Cost")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Comparing a Decimal to Nothing compares it with 0, so a cost of 0 hides the
					' field under Notspecified while 12.50 shows it.
					If (Cost = Nothing) Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property LedgerCode() As Guid Implements ILKAuditionViewModel.LedgerCode
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			Return LKAuditionModel.LedgerCode
		End Get
	End Property

	Public ReadOnly Property LedgerCode_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("LedgerCode", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property LedgerCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LedgerCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' AuditionStatus is a one-letter code; the design-mode value "L" makes
	''' AuditionStatus_Formatted show Live and AuditionStatus_Visible show the field in the
	''' designer.
	''' </summary>
	Public ReadOnly Property AuditionStatus() As String Implements ILKAuditionViewModel.AuditionStatus
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return "L"
			End If
			Return LKAuditionModel.AuditionStatus
		End Get
	End Property

	''' <summary>
	''' Maps the status code to display text when the hook supplies none: "L" gives Live, "P" gives
	''' Pending, and any other code, including lower-case "l", gives "".
	''' </summary>
	Public ReadOnly Property AuditionStatus_Formatted As String
		Get
			Dim tFormattedValue As String = ""
			If (Not UserGetFormattedValue("AuditionStatus", tFormattedValue)) Then
				' Nothing is tested separately so a missing status yields "" before the Select
				' Case runs.
				If AuditionStatus Is Nothing Then
					Return ""
				Else
					Select Case AuditionStatus
						Case "L"
							Return "Live"
						Case "P"
							Return "Pending"
						Case Else
							Return ""
					End Select
				End If
			End If
			Return tFormattedValue
		End Get
	End Property

	Public ReadOnly Property AuditionStatus_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("AuditionStatus", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("AuditionStatus", "Audition Status")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property AuditionStatus_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AuditionStatus")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A status that is Nothing or "" hides the field under Notspecified; any other
					' code, even one that formats to "", stays visible.
					If (AuditionStatus = "") Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Visibility for the Live choice of the status field, under its own hook key, so one option
	''' can be hidden while the field stays shown; visible by default.
	''' </summary>
	Public ReadOnly Property AuditionStatus_Live_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AuditionStatus_Live")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property AuditionStatus_Pending_Visible As Boolean
		Get
			' Same per-option rule as AuditionStatus_Live_Visible, keyed for the Pending choice.
			Select Case UserCodeCheckVisibility("AuditionStatus_Pending")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property VATCode() As Guid Implements ILKAuditionViewModel.VATCode
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			Return LKAuditionModel.VATCode
		End Get
	End Property

	Public ReadOnly Property VATCode_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("VATCode", tLabel)) Then
				' The fallback text passed for VATCode is the key itself, not a spaced phrase like
				' the other defaults.
				Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property VATCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VATCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' Same nullable pattern as ActivitySection; a model without a form yields an empty Guid? and
	''' hides the field under Notspecified.
	''' </summary>
	Public ReadOnly Property AdditionalInformationForm() As Guid? Implements ILKAuditionViewModel.AdditionalInformationForm
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			If (LKAuditionModel IsNot Nothing AndAlso LKAuditionModel.AdditionalInformationForm.HasValue) Then
				Return LKAuditionModel.AdditionalInformationForm
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationForm_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("AdditionalInformationForm", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AdditionalInformationForm")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (Not AdditionalInformationForm.HasValue) Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' An Integer code rather than a flag; its meaning comes from EvidenceRequired_Formatted below,
	''' and the design-mode value 0 is the code for not required.
	''' </summary>
	Public ReadOnly Property EvidenceRequired() As Integer Implements ILKAuditionViewModel.EvidenceRequired
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return 0
			End If
			Return LKAuditionModel.EvidenceRequired
		End Get
	End Property

	Public ReadOnly Property EvidenceRequired_Formatted As String
		Get
			Dim tFormattedValue As String = ""
			If (Not UserGetFormattedValue("EvidenceRequired", tFormattedValue)) Then
				' Without a hook override, 0 shows Not Required, 1 shows With Application, and any
				' other number shows "".
				Select Case EvidenceRequired
					Case 0
						Return "Not Required"
					Case 1
						Return "With Application"
					Case Else
						Return ""
				End Select
			End If
			Return tFormattedValue
		End Get
	End Property

	Public ReadOnly Property EvidenceRequired_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("EvidenceRequired", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property EvidenceRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EvidenceRequired")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' 0 is the Not Required code, so under Notspecified the field is hidden
					' exactly when evidence is not required; for example, 1 shows it with the text
					' With Application.
					If (EvidenceRequired = 0) Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Per-option visibility for the 0 (Not Required) choice, keyed separately; visible by default.
	''' </summary>
	Public ReadOnly Property EvidenceRequired_No_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EvidenceRequired_No")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property EvidenceRequired_WithApplication_Visible As Boolean
		Get
			' Per-option visibility for the 1 (With Application) choice; visible by default.
			Select Case UserCodeCheckVisibility("EvidenceRequired_WithApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property EvidenceDsc() As String Implements ILKAuditionViewModel.EvidenceDsc
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return "(EvidenceDsc Value)"
			End If
			Return LKAuditionModel.EvidenceDsc
		End Get
	End Property

	Public ReadOnly Property EvidenceDsc_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("EvidenceDsc", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property EvidenceDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EvidenceDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Evidence text that is Nothing or "" hides the field under Notspecified.
					If (EvidenceDsc = "") Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' A Boolean field is always visible under Notspecified, whether it is True or False.
	''' </summary>
	Public ReadOnly Property RequestExperience() As Boolean Implements ILKAuditionViewModel.RequestExperience
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return False
			End If
			Return LKAuditionModel.RequestExperience
		End Get
	End Property

	Public ReadOnly Property RequestExperience_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("RequestExperience", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property RequestExperience_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RequestExperience")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property RequestReason() As Boolean Implements ILKAuditionViewModel.RequestReason
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return False
			End If
			Return LKAuditionModel.RequestReason
		End Get
	End Property

	Public ReadOnly Property RequestReason_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("RequestReason", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property RequestReason_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RequestReason")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' OpenDate follows the same pattern as StartDate: fixed parsed date in design mode,
	''' Date.MinValue counts as not set for visibility.
	''' </summary>
	Public ReadOnly Property OpenDate() As Date Implements ILKAuditionViewModel.OpenDate
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return CDate("01-Jan-2000")
			End If
			Return LKAuditionModel.OpenDate
		End Get
	End Property

	Public ReadOnly Property OpenDate_Formatted As String
		Get
			Dim tFormattedValue As String = ""
			If (Not UserGetFormattedValue("OpenDate", tFormattedValue)) Then
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenDate)
			End If
			Return tFormattedValue
		End Get
	End Property

	Public ReadOnly Property OpenDate_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("OpenDate", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property OpenDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OpenDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (OpenDate = Nothing) Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' CloseDate follows the same pattern as StartDate and OpenDate.
	''' </summary>
	Public ReadOnly Property CloseDate() As Date Implements ILKAuditionViewModel.CloseDate
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return CDate("01-Jan-2000")
			End If
			Return LKAuditionModel.CloseDate
		End Get
	End Property

	Public ReadOnly Property CloseDate_Formatted As String
		Get
			Dim tFormattedValue As String = ""
			If (Not UserGetFormattedValue("CloseDate", tFormattedValue)) Then
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CloseDate)
			End If
			Return tFormattedValue
		End Get
	End Property

	Public ReadOnly Property CloseDate_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("CloseDate", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property CloseDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CloseDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (CloseDate = Nothing) Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' A nullable date: the design-mode branch returns a real date, so HasValue is True in the
	''' designer, and a model without a course start date yields an empty Date?.
	''' </summary>
	Public ReadOnly Property CourseStartDate() As Date? Implements ILKAuditionViewModel.CourseStartDate
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return CDate("01-Jan-2000")
			End If
			If (LKAuditionModel IsNot Nothing AndAlso LKAuditionModel.CourseStartDate.HasValue) Then
				Return LKAuditionModel.CourseStartDate
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public ReadOnly Property CourseStartDate_Formatted As String
		Get
			Dim tFormattedValue As String = ""
			If (Not UserGetFormattedValue("CourseStartDate", tFormattedValue)) Then
				' Formats only when a date is present; with no date it falls through and returns
				' tFormattedValue as the hook left it.
				If (CourseStartDate.HasValue) Then
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CourseStartDate)
				End If
			End If
			Return tFormattedValue
		End Get
	End Property

	Public ReadOnly Property CourseStartDate_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("CourseStartDate", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("CourseStartDate", "Course Start Date")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property CourseStartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CourseStartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An unset course start date hides the field under Notspecified; any set date
					' shows it.
					If (Not CourseStartDate.HasValue) Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property AuditionResultForm() As Guid? Implements ILKAuditionViewModel.AuditionResultForm
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' Same nullable pattern as ActivitySection, returning an empty Guid? when the model
			' has no result form.
			If (LKAuditionModel IsNot Nothing AndAlso LKAuditionModel.AuditionResultForm.HasValue) Then
				Return LKAuditionModel.AuditionResultForm
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public ReadOnly Property AuditionResultForm_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("AuditionResultForm", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("AuditionResultForm", "Audition Result Form")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property AuditionResultForm_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AuditionResultForm")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (Not AuditionResultForm.HasValue) Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' ImageExists is read from the model as stored; nothing here checks any image itself, and in
	''' design mode it is False.
	''' </summary>
	Public ReadOnly Property ImageExists() As Boolean Implements ILKAuditionViewModel.ImageExists
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return False
			End If
			Return LKAuditionModel.ImageExists
		End Get
	End Property

	Public ReadOnly Property ImageExists_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("ImageExists", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property ImageExists_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ImageExists")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property


	Public ReadOnly Property Tags() As String Implements ILKAuditionViewModel.Tags
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return "(Tags Value)"
			End If
			Return LKAuditionModel.Tags
		End Get
	End Property

	Public ReadOnly Property Tags_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("Tags", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("Tags", "Tags")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property Tags_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Tags")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Tags that are Nothing or "" hide the field under Notspecified.
					If (Tags = "") Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property


	''' <summary>
	''' Overrides the base Archive flag so shared code sees the audition's own value; False in
	''' design mode or without a model.
	''' </summary>
	Public Overrides ReadOnly Property Archive() As Boolean
		Get
			If (Bootstrapper.IsDesignMode OrElse LKAuditionModel Is Nothing) Then
				Return False
			End If
			Return LKAuditionModel.Archive
		End Get
	End Property

	Public ReadOnly Property Archive_Label As String
		Get
			Dim tLabel As String = ""
			If (Not UserGetLabelDsc("Archive", tLabel)) Then
				Return XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return tLabel
		End Get
	End Property

	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Prefers the text returned by the base class's GetDisplayName and uses the audition
	''' description when that text is empty.
	''' </summary>
	Public Overrides ReadOnly Property DisplayName() As String
		Get
			Dim tmp__DisplayName__ = GetDisplayName()
			' Because VB string = treats Nothing as "", a Nothing display name also falls back to
			' AuditionDsc, which itself yields the fixed design text when no model is loaded.
			If (tmp__DisplayName__ = "") Then Return AuditionDsc
			Return tmp__DisplayName__
		End Get
	End Property
	''' <summary>
	''' Loads the audition with the given ID if no model is attached yet and reports the outcome as
	''' a ServerReplyContext; the ID parameter hides the ID property inside this method.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
		' Returns at once when any model is already attached, without comparing its ID to the
		' requested one and without contacting the server.
		If (Not LKAuditionModel Is Nothing) Then Return New ServerReplyContext()
		' A new proxy is created for each call and awaited for a single lookup of the item.
		Dim tReply As ServerLKModelReplyContext(Of LKAuditionModel) = Await (New Tortenix.Xperios.DataProxy.AuditionProxy()).AuditionLookupItemAsync(ID)
		' On failure the proxy's reply is converted and returned, and the model stays Nothing, so
		' a later call will try the lookup again.
		If (Not tReply.Success) Then Return tReply.ToServerReplyContext()
		' Assigning through the property stores the model in LKBaseModel and raises the change
		' notification, so bound fields refresh before the success reply is returned.
		LKAuditionModel = tReply.Model
		Return New ServerReplyContext()
	End Function


End Class
