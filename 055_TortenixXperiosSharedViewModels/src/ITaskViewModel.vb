''' <summary>
''' Task item contract: an ID, visibility, an untyped task payload and a refresh flag.
''' </summary>
Public Interface ITaskViewModel

    Property ID As Guid
    Property Visible As Boolean
    Property TaskObject As Object
    Property RefreshRequired As Boolean

End Interface
