''' <summary>
''' Sorts age texts such as "2 hours" or "3 days" by turning each into minutes from its leading
''' number and unit word.
''' </summary>
Public Class LastUpdatedSorter
	Implements IComparer
	Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
		Dim XNo As Integer = ResolveValue(x.ToString)
		Dim YNo As Integer = ResolveValue(y.ToString)
		Return XNo.CompareTo(YNo)
	End Function
	Public Function ResolveValue(LastUpdate As String) As Integer
		Dim LastUpdateParts() As String = LastUpdate.Split(" ")
		Dim LastUpdateNo As Integer = Integer.Parse(LastUpdateParts(0))
		Dim LastUpdateMult As Integer = 1
		' "3 days" gives 3 × 1440 = 4320 and "2 hours" gives 120. Any other unit keeps ×1, so "45
		' mins" gives 45. Integer.Parse throws if the first word is not a whole number.
		If LastUpdate.IndexOf("days") <> -1 Then
			LastUpdateMult = 24 * 60
		ElseIf LastUpdate.IndexOf("hours") <> -1 Then
			LastUpdateMult = 60
		End If
		Return LastUpdateNo * LastUpdateMult
	End Function
End Class
