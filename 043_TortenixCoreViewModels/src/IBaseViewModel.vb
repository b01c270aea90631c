''' <summary>
''' Members shared by every view model: change notification, identity, message bubbling,
''' initialisation and reads by property name.
''' </summary>
Partial Public Interface IBaseViewModel
  ''' <summary>
  ''' Generic implementation of INotifyPropertyChanged. Allows property chnages to be raised on the View and for 
  ''' changes in the ViewModel/Model
  ''' to be communicated to the View. This is implemented here to allow overrides where required by the VIewModel.
  ''' 
  ''' </summary>
  Sub RaisePropertyChanged(<System.Runtime.CompilerServices.CallerMemberName> Optional ByVal PropertyName As String = "")

  Property ViewModelID As Guid

  ''' <summary>
  ''' Generci method to allow triggering of events based on state in the ViewModels. Implemented by ExcelManagerViewModel
  ''' </summary>
  ''' <param name="ViewModelMessage"></param>
  ''' <param name="ViewModel"></param>
  Sub BubbleUpMessage(ByVal ViewModelMessage As Integer, ByVal ViewModel As IBaseViewModel)
  ''' <summary>
  ''' Implements IntializeViewModel in the baseViewModels. Allows overall initialization of 
  ''' viewModel properties prior to loading data.
  ''' </summary>
  Sub InitialiseViewModel()
  'Overridden in the BaseListItemViewModel
  Sub ContainerClosing()

  ''' <summary>
  ''' Reads a property by its name. The generic form returns the value as T, and the other returns
  ''' it as Object.
  ''' </summary>
  Function GetValue(Of T)(PropertyName As String) As T
  Function GetValue(PropertyName As String) As Object


End Interface
