Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Base Class For Adjustment ViewModel.
''' </summary>
Partial Public Class DLAdjustmentViewModel

	''' <summary>
	''' Every PupilID_ value property reads through PupilID_PupilLK with ?., so a missing linked
	''' pupil yields Nothing rather than an exception. In design mode a fixed placeholder is
	''' returned before the lookup is touched.
	''' </summary>
	Public ReadOnly Property PupilID_DisplayName As String
		Get
			If IsDesignMode Then Return "(DisplayName)"
			' DisplayName has no label or visibility pair, so it is shown under whatever rules
			' its view applies.
			Return PupilID_PupilLK?.DisplayName
		End Get
	End Property




















	<VSEditor("tblPupil", "SEN", MaxLength:=4)> Public ReadOnly Property PupilID_SEN As String
		Get
			If IsDesignMode Then Return "(SEN Value)"
			Return PupilID_PupilLK?.SEN
		End Get
	End Property

	Public ReadOnly Property PupilID_SEN_Label As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("PupilID_SEN", sValue) Then
				Return XperiosLanguage.GetLanguageString("SEN", "SEN")
			Else
				Return sValue
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_SEN_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_SEN")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
					Return True
				Case Else
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Maint Then
						' SEN holds at most 4 characters per its editor attribute, but only
						' emptiness matters here: a blank or missing value hides it in Maint
						' mode.
						If PupilID_SEN = "" Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

































End Class
