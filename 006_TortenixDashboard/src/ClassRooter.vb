' Checks the classroom display list, seeding it with Classroom.Value when it is missing or empty.
Partial Class ClassRooter

    ReadOnly Property HasDisplay As Boolean
        Get
            Dim _ret As Boolean = False
            If _ClassDisplay IsNot Nothing Then _ret = _ClassDisplay.Count > 0

            ' Reading therefore always yields True and may replace the list.
            If _ret = False Then
                _ClassDisplay = New List(Of Classroom)
                _ClassDisplay.Add(Me.Classroom.Value)
                _ret = True
            End If

            Return _ret
        End Get
    End Property


End Class
