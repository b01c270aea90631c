''' <summary>
''' Holds one calendar row as a DayList of DayViewModel cells, empty after construction, plus the
''' MonthViewModel link that days walk upward through.
''' </summary>
Public Class WeekViewModel
	Inherits BaseViewModel

	Public Property MonthViewModel As MonthViewModel

	Private m_DayList As List(Of DayViewModel)
	Public Property DayList As List(Of DayViewModel)
		Get
			Return m_DayList
		End Get
		Set(value As List(Of DayViewModel))
			If ChangePropertyValue(Of List(Of DayViewModel))(m_DayList, value) = True Then
				RaisePropertyChanged("DayList")
			End If
		End Set
	End Property

	Public Sub New()
		DayList = New List(Of DayViewModel)
	End Sub


End Class
