Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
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
