''' <summary>
''' Holds one month of the calendar: a description, a WeekList of WeekViewModel rows that the
''' constructor sets to an empty list, and a fixed header of seven day letters from "M" to "S". Its
''' YearViewModel link is part of the chain that days use to reach the shared collection.
''' </summary>
Public Class MonthViewModel

	Inherits BaseViewModel

	Public Property YearViewModel As YearViewModel
	Private m_MonthDsc As String
	Public Property MonthDsc As String
		Get
			Return m_MonthDsc
		End Get
		Set(value As String)
			If ChangePropertyValue(Of String)(m_MonthDsc, value) = True Then
				RaisePropertyChanged("MonthDsc")
			End If
		End Set
	End Property

	Public ReadOnly Property DayNames As List(Of String)
		Get
			Dim xResult As New List(Of String)
			xResult.Add("M")
			xResult.Add("T")
			xResult.Add("W")
			xResult.Add("T")
			xResult.Add("F")
			xResult.Add("S")
			xResult.Add("S")
			Return xResult
		End Get
	End Property

	Private m_WeekList As List(Of WeekViewModel)
	Public Property WeekList As List(Of WeekViewModel)
		Get
			Return m_WeekList
		End Get
		Set(value As List(Of WeekViewModel))
			If ChangePropertyValue(Of List(Of WeekViewModel))(m_WeekList, value) = True Then
				RaisePropertyChanged("WeekList")
			End If
		End Set
	End Property

	Public Sub New()
		WeekList = New List(Of WeekViewModel)
	End Sub

End Class
