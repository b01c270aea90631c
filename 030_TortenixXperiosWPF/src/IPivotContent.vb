''' <summary>
''' Contract for content whose active state is switched on or off through SetActive.
''' </summary>
Public Interface IPivotContent
    Sub SetActive(isActive As Boolean)
End Interface
