''' <summary>
''' Shared helpers for database data: one turns any text into a name made only of ASCII letters,
''' digits and underscores, the other maps DBNull to a default.
''' </summary>
Public Class DataFunctions

    Public Shared Property Zendevio_ClientSecret As String = "YOUR_CLIENT_SECRET"

    Public Shared Function ConvertToValidColumnName(OrgColumnName As String) As String

        Dim chars As Char() = OrgColumnName.ToCharArray(0, OrgColumnName.Length)

        For counter As Int32 = 0 To chars.Length - 1
            ' Only ASCII letters and digits pass, and every other character becomes one
            ' underscore, so the length is kept; "Pupil Count%" gives "Pupil_Count_".
            Dim IsAlphaNumeric As Boolean = (chars(counter) >= "0"c AndAlso chars(counter) <= "9"c) OrElse (chars(counter) >= "A"c AndAlso chars(counter) <= "Z"c) OrElse (chars(counter) >= "a"c AndAlso chars(counter) <= "z"c)
            If Not IsAlphaNumeric Then
                chars(counter) = "_"c
            End If
        Next

        Return New String(chars)
    End Function

    Public Shared Function ReadNullable(Of T)(ByVal Value As Object) As T

        ' DBNull gives the default of T: Nothing for reference and nullable types, but 0 or False
        ' for plain value types.
        If Value Is DBNull.Value Then

            Return Nothing

        Else
            Return CType(Value, T)

        End If

    End Function

End Class
