''' <summary>
''' Orders three-letter English day abbreviations from Mon to Sun by mapping each to 1 through 7 and
''' comparing the numbers.
''' </summary>
Public Class DayNameSorter
	Implements IComparer
	Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
		If x Is Nothing Then x = ""
		If y Is Nothing Then y = ""
		Dim XNo As Integer = ResolveDayNumber(x.ToString)
		Dim YNo As Integer = ResolveDayNumber(y.ToString)
		Return XNo.CompareTo(YNo)
	End Function
	Private Function ResolveDayNumber(Day As String) As Integer
		Select Case Day
			Case "Mon"
				Return 1
			Case "Tue"
				Return 2
			Case "Wed"
				Return 3
			Case "Thu"
				Return 4
			Case "Fri"
				Return 5
			Case "Sat"
				Return 6
			Case "Sun"
				Return 7
			' Any other text maps to 0 and sorts before Mon, including Nothing turned into an
			' empty string; matching is case-sensitive.
			Case Else
				Return 0
		End Select
	End Function
End Class
