Partial Public Class IconProviderBase
	Implements IIconProvider

	''' <summary>
	''' Finds a public constant declared on the runtime type whose name matches IconName,
	''' ignoring case. IconName must not be Nothing. Returns Nothing when no field matches.
	''' </summary>
	Public Function GetIconPath(ByVal IconName As String) As String Implements IIconProvider.GetIcon
		'Use reflection to get a FieldInfo object for the constant on this class that has a name that matches the IconName
		Dim Field As System.Reflection.FieldInfo = (From f As System.Reflection.FieldInfo In Me.GetType().GetFields Where f.Name.ToLower = IconName.ToLower).FirstOrDefault
		'Make sure that we actually have a field
		If (Field IsNot Nothing) Then
			'Return the value of the constant for the found field
			Return Field.GetRawConstantValue.ToString
		Else
			Return Nothing
		End If
	End Function

End Class
