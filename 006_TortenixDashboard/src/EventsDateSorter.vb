''' <summary>
''' Compares two objects by their late-bound Value property read as nullable dates, giving ascending
''' date order for IComparer-based sorts, with entries that have no date after all dated ones.
''' </summary>
Public Class EventsDateSorter : Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim d1 As Date? = x.Value
        Dim d2 As Date? = y.Value

        ' Undated items sort after dated ones. Two undated items compare equal.
        If Not d1.HasValue Then
            Return If(d2.HasValue, 1, 0)
        ElseIf Not d2.HasValue Then
            Return -1
        ElseIf d1 < d2 Then
            Return -1
        ElseIf d1 = d2 Then
            Return 0
        Else
            Return 1
        End If

    End Function

End Class
