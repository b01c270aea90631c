''' <summary>
''' Contract for a pivot header that can be set active or inactive and exposes a HeaderSelected
''' event.
''' </summary>
Public Interface IPivotHeader
    Sub SetActive(isActive As Boolean)

    Event HeaderSelected As EventHandler
End Interface
