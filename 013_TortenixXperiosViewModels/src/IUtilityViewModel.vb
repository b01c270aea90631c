''' <summary>
''' Only member is MenuItem.
''' </summary>
Public Interface IUtilityViewModel
    Property MenuItem As MenuItem
End Interface
