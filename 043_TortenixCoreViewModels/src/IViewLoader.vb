' Resolves views by menu key or by view name, opens windows and dialogs, and routes window
' messages and communications. The GetView family pairs a view name with a data context, split
' into core and dialog variants. LoadWindow also takes a show-as-dialog flag and any number of
' extra parameters. GetFilesDialog takes a filter and a start directory and returns a
' string-to-string dictionary. BringWindowIntoView is keyed by the ID of an attached view model.
Partial Public Interface IViewLoader

  ''' <summary>
  ''' The six GetMenuItem lookups each take only a menu key and differ by the kind of view they
  ''' return.
  ''' </summary>
  Function GetMenuItemRecordCardView(MenuKey As String) As Object
  Function GetMenuItemDialogView(MenuKey As String) As Object
  Function GetMenuItemListView(MenuKey As String) As Object
  Function GetMenuItemDialogListView(MenuKey As String) As Object
  Function GetMenuItemReportView(MenuKey As String) As Object
  Function GetMenuItemLKView(MenuKey As String) As Object
  Function GetView(ViewName As String, Datacontext As Object) As Object
  Function GetCoreView(ViewName As String, Datacontext As Object) As Object
  Function GetCoreDialogView(ViewName As String, Datacontext As Object) As Object
  Function GetDialogView(ViewName As String, Datacontext As Object) As Object
  Sub LoadWindow(WindowName As String, Datacontext As Object, ShowDialog As Boolean, ParamArray Params As Object())
  Sub DisplayRecordCardWindow(CommandKey As String, RecordCardContainerViewModel As Object)
  Sub MessageRecordCardWindows(WindowMessage As WindowMessage)
  Sub ProcessCommunication(CommunicationsViewModel As ICommunicationsViewModel)
  Function GetFilesDialog(Filter As String, StartDirectory As String) As Dictionary(Of String, String)
  Sub DisplaySingleContainerWindow(ContainerView As Object, DataContext As Object)
  Sub PopoutWindow(ContainerViewModel As IContainerViewModel)
  Sub BringWindowIntoView(AttachedViewModelID As Guid)

End Interface
