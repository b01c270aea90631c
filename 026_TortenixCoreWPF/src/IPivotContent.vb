''' <summary>
''' Contract for pivot content that can be switched between active and inactive states.
''' </summary>
Public Interface IPivotContent
    Sub SetActive(isActive As Boolean)
End Interface
