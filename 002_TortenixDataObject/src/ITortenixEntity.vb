''' <summary>
''' Contract for entities that return a Guid key from EntityKey.
''' </summary>
Public Interface ITortenixEntity

    Function EntityKey() As Guid

End Interface
