''' <summary>
''' Declares one member, SetActive, which receives a flag saying whether the item is active.
''' </summary>
Public Interface IItemContent
    Sub SetActive(isActive As Boolean)

End Interface
