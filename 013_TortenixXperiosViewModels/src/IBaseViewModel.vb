''' <summary>
''' Common view-model contract: change notification, a Guid identity, message bubbling, initialise
''' and close hooks, and property reads by name.
''' </summary>
Public Interface IBaseViewModel

    Sub RaisePropertyChanged(PropertyName As String)
    Property ViewModelID As Guid
    Sub BubbleUpMessage(ViewModelMessage As Integer, ViewModel As IBaseViewModel)
    Sub InitialiseViewModel()
    Sub ContainerClosing()
    Function GetValue(Of T)(PropertyName As String) As T
    Function GetValue(PropertyName As String) As Object

End Interface
