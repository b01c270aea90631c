' Second part of the partial class: the ID property mapped to its table column, with label,
' visibility and tooltip, plus the display name and abbreviation. Each getter prefers any
' user-defined override and then falls back to the lookup view model or to the loaded record.
' LKReportTechniqueCategoryViewModel gives the base LKViewModel its concrete type for these
' getters.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ReportTechniqueCategoryViewModel

	''' <summary>
	''' Gets or sets the ReportTechniqueCategory ID.
	''' </summary>
	''' <remarks>
	''' Maps to Client table column tblReportTechniqueCategory.ReportTechniqueCategory
	''' </remarks>
	<VSEditor("tblReportTechniqueCategory", "ReportTechniqueCategory")>
	Public Property ReportTechniqueCategory As System.Guid
		Get
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The ID comes from the loaded ItemModel if there is one, otherwise from the lookup
			' view model's "ID" value. Returning Nothing yields the default Guid.
			If ItemModel IsNot Nothing Then
				Return ItemModel.ReportTechniqueCategory
			ElseIf LKReportTechniqueCategoryViewModel IsNot Nothing Then
				Dim ID = LKReportTechniqueCategoryViewModel.GetValue(Of Guid)("ID")
				Return ID
			End If
			Return Nothing

		End Get
		Set
			' Unlike the description setter, there is no null check because Guid is a value type.
			' SetRecordID assigns through this setter, and the value is ignored when no ItemModel
			' is loaded.
			If ItemModel IsNot Nothing Then
				Dim old = ItemModel.ReportTechniqueCategory
				If ChangePropertyValue(ItemModel.ReportTechniqueCategory, Value, NameOf(ReportTechniqueCategory)) Then
					RaisePropertyChanged(NameOf(ReportTechniqueCategory))
				End If
				PropertyModified(NameOf(ReportTechniqueCategory), old, True)
			End If
		End Set
	End Property
	Public ReadOnly Property ReportTechniqueCategory_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ReportTechniqueCategory), label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("ReportTechniqueCategory", "Report Technique Category")
		End Get
	End Property
	Public ReadOnly Property ReportTechniqueCategory_Visible As Boolean
		Get
			' Explicit user settings win. An unspecified setting shows the ID in every view mode,
			' and any other enum value yields False.
			Select Case UserCodeCheckVisibility(NameOf(ReportTechniqueCategory))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property ReportTechniqueCategory_ToolTip As String
		Get
			Dim ToolTip = UserDefinedToolTip(NameOf(ReportTechniqueCategory))
			If ToolTip = "" Then
				ToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportTechniqueCategory_ToolTip), "Enter Report Technique Category")
			End If
			Return ToolTip
		End Get
	End Property


	''' <summary>
	''' Gets the Abbreviation.
	''' </summary>
	Public ReadOnly Property AbbrvDsc As String
		Get
			If IsDesignMode Then Return "AB"
			' An override from GetAbbrv is used first. If it is empty, the abbreviation is built
			' from DisplayName when there is no lookup, or taken from the lookup view model
			' otherwise.
			Dim abbrv As String = GetAbbrv()
			If abbrv = "" Then
				If LKViewModel Is Nothing Then
					abbrv = CoreFunctions.GetAbbreviation(DisplayName)
				Else
					abbrv = LKViewModel.AbbrvDsc
				End If
			End If
			Return abbrv
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' GetDisplayName wins when it is non-empty. Without a lookup, the description is used
			' (Nothing counts as ""), and an added record with no description shows "Adding New
			' Record". With a lookup, the lookup's DisplayName is used.
			Dim name As String = GetDisplayName()
			If name = "" Then
				If LKViewModel Is Nothing Then
					name = If(CategoryDsc Is Nothing, "", CategoryDsc)
					If name = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
						name = "Adding New Record"
					End If
				Else
					name = LKViewModel.DisplayName
				End If
			End If
			Return name
		End Get
	End Property

	Public ReadOnly Property LKReportTechniqueCategoryViewModel As LKReportTechniqueCategoryViewModel
		Get
			Return LKViewModel
		End Get
	End Property
	#Region " Loading Lookups for this view model."
	''' <summary>
	''' Sets usual LookUp view model values.
	''' </summary>
	''' <returns>If true then call base class.</returns>
	Protected Overrides Function SetLookupValues() As Boolean

		' No lookup values are set here.
		Return True
	End Function
	#End Region

End Class
