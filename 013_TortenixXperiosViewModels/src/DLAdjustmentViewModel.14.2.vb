' Exposes the display name of PupilID_PupilLK as a read-only property, with fixed placeholder text
' in design mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Base Class For Adjustment ViewModel.
''' </summary>
Partial Public Class DLAdjustmentViewModel

	Public ReadOnly Property PupilID_DisplayName As String
		Get
			' Design mode returns placeholder text without reading PupilID_PupilLK.
			If IsDesignMode Then Return "(DisplayName)"
			' Returns Nothing instead of throwing when PupilID_PupilLK is Nothing.
			Return PupilID_PupilLK?.DisplayName
		End Get
	End Property





















































End Class
