''' <summary>
''' Contract for a row that exposes a read-only Guid identity and a settable Archive flag.
''' </summary>
Public Interface ILKRowBaseModel
  ReadOnly Property ID As Guid
  Property Archive As Boolean
End Interface
