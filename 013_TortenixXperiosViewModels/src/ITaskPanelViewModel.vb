''' <summary>
''' Save hooks, expansion state and archive caption of a view model shown in a task panel.
''' </summary>
Public Interface ITaskPanelViewModel
    Sub TaskPanelSave()
    Function SaveAsync() As Task(Of ServerReplyContext)
    Function SaveDataAsync() As Task(Of ServerReplyContext)
    Sub SaveDataService()
    Sub SaveData()
    Property IsExpanded As Boolean
    ReadOnly Property PupilID_Archive_Label As String
    ReadOnly Property PupilID_Archive_Visible As Boolean
End Interface
