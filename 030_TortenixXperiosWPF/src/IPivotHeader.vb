''' <summary>
''' Contract for a header whose active state is set through SetActive and that raises HeaderSelected
''' as a standard EventHandler.
''' </summary>
Public Interface IPivotHeader
    Sub SetActive(isActive As Boolean)
    Event HeaderSelected As EventHandler
End Interface
