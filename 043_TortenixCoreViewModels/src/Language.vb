''' <summary>
''' A back door to the BaseViewModelGetTextString
''' </summary>
''' <remarks>Needed for GetTextString to work</remarks> 
Public Module Language
	''' <summary>
	''' The actual language string walker
	''' </summary>
	''' <param name="Key">The key to look for, this should be a fully qualified path x/y/z</param>
	''' <param name="Fallback">The fallback text to return incase the key doesn't exist</param>
	Public Function GetLanguageString(ByVal Key As String, ByVal Fallback As String) As String
		' Passes straight to the shared BaseViewModel lookup, so code outside a view model can
		' fetch text by key.
		Return BaseViewModel.GetTextString(Key, Fallback)
	End Function

End Module
