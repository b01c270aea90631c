''' <summary>
''' Returns the icon for a given icon name, as a string.
''' </summary>
Public Interface IIconProvider

    Function GetIcon(IconName As String) As String

End Interface
