''' <summary>
''' Declares one task entry: ID, visibility, the task object and a refresh-needed flag.
''' </summary>
Public Interface ITaskViewModel
    Property ID As Guid
    Property Visible As Boolean
    Property TaskObject As Object
    Property RefreshRequired As Boolean
End Interface
