''' <summary>
''' Top of the calendar tree: holds an initially empty MonthList and the
''' NonWorkingTimeViewModelCollection that each day reaches through its parent links.
''' </summary>
Public Class YearViewModel

	Inherits BaseViewModel

	Public Property NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection

	Private m_MonthList As List(Of MonthViewModel)
	Public Property MonthList As List(Of MonthViewModel)
		Get
			Return m_MonthList
		End Get
		Set(value As List(Of MonthViewModel))
			If ChangePropertyValue(Of List(Of MonthViewModel))(m_MonthList, value) = True Then
				RaisePropertyChanged("MonthList")
			End If
		End Set
	End Property

	Public Sub New()
		MonthList = New List(Of MonthViewModel)
	End Sub

End Class
