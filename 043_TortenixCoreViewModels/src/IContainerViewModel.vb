Imports System.Threading.Tasks

''' <summary>
''' Contract for a screen container that holds display panels, its menu item, an identity and a
''' lookup collection.
''' </summary>
Partial Public Interface IContainerViewModel
#Region "Conainer ViewModel"
Property DisplayPanelCollectionViewModel As DisplayPanelCollectionViewModel


Property MenuItem As MenuItem
Property ContainerID As Guid
Property LKViewModelCollection As ILKBaseViewModelCollection

'This should be implemented in the class and call UpdateRequired in the UpdateableViewModel using the UpdateRequestType relevant to the container. The reply will be an enum which represents what to do with the data screen
Function UpdateRequiredAsync() As Task(Of Boolean)
Sub Closing()
#End Region

End Interface
