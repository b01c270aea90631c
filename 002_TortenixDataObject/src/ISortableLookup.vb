''' <summary>
''' Contract for lookup rows ordered by a 16-bit Position, with an optional ID.
''' </summary>
Public Interface ISortableLookup

    Property Position() As Int16
    Property RecordDsc() As String
    Property RecordID() As Guid?

End Interface
