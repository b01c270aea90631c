''' <summary>
''' Two IComparer classes order display strings. DayNameSorter maps three-letter day names to their
''' position in the week, Mon=1 through Sun=7. LastUpdatedSorter converts "N unit" age strings into
''' minutes and compares those numbers.
''' </summary>
Public Class DayNameSorter
    Implements IComparer
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        If x Is Nothing Then x = ""
        If y Is Nothing Then y = ""
        Dim i As Integer = ResolveDayNumber(x.ToString)
        Dim j As Integer = ResolveDayNumber(y.ToString)
        Return i.CompareTo(j)
    End Function
    Private Function ResolveDayNumber(Day As String) As Integer
        Select Case Day
            Case "Mon" : Return 1
            Case "Tue" : Return 2
            Case "Wed" : Return 3
            Case "Thu" : Return 4
            Case "Fri" : Return 5
            Case "Sat" : Return 6
            Case "Sun" : Return 7
            ' Full names, other casings and empty strings all map to 0, so they sort before Monday
            ' and tie with each other.
            Case Else : Return 0
        End Select
    End Function

End Class
Public Class LastUpdatedSorter
    Implements IComparer
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Dim i As Integer = ResolveValue(x.ToString)
        Dim j As Integer = ResolveValue(y.ToString)
        Return i.CompareTo(j)
    End Function

    Public Function ResolveValue(LastUpdate As String) As Integer
        ' Integer.Parse throws if the text before the first space is not a whole number.
        Dim NumberValue As Integer = Integer.Parse(LastUpdate.Split(" ")(0))
        Dim DateValue As Integer = 1
        ' For example, "2 days ago" gives 2*1440=2880, "3 hours ago" gives 3*60=180, and "45
        ' minutes" keeps the factor 1 and gives 45.
        If LastUpdate.IndexOf("days") <> -1 Then
            DateValue = 1440
        ElseIf LastUpdate.IndexOf("hours") <> -1 Then
            DateValue = 60
        End If
        Return NumberValue * DateValue
    End Function
End Class
