''' <summary>
''' Only member is MenuItem.
''' </summary>
Partial Public Interface IUtilityViewModel
End Interface
