' Declares how view models obtain and show views without referencing the UI layer. Views are
' looked up by menu class or by view name and returned as Object, with a data context passed in
' where the signature takes one. It also covers opening windows and record-card windows, messaging
' those windows, file dialogs, pop-outs and bringing a window forward by view-model ID.
Imports Tortenix.Xperios.Core

Public Interface IViewLoader

    Function GetMenuItemRecordCardView(MenuClass As String) As Object
    Function GetMenuItemDialogView(MenuClass As String) As Object
    Function GetMenuItemListView(MenuClass As String) As Object
    Function GetMenuItemDialogListView(MenuClass As String) As Object
    Function GetMenuItemReportView(MenuClass As String) As Object
    Function GetMenuItemLKView(MenuClass As String) As Object
    Function GetView(ViewName As String, Datacontext As Object) As Object
    Function GetCoreView(ViewName As String, Datacontext As Object) As Object
    Function GetCoreDialogView(ViewName As String, Datacontext As Object) As Object
    Function GetDialogView(ViewName As String, Datacontext As Object) As Object
    ''' <summary>
    ''' Params is a ParamArray, so any number of extra arguments, including none, can follow
    ''' ShowDialog.
    ''' </summary>
    Sub LoadWindow(WindowName As String, Datacontext As Object, ShowDialog As Boolean, ParamArray Params() As Object)
    Sub DisplayRecordCardWindow(CommandKey As String, RecordCardContainerViewModel As Object)
    Sub MessageRecordCardWindows(WindowMessage As WindowMessage)
    Sub ProcessCommunication(CommunicationsViewModel As ICommunicationsViewModel)
    Function GetFilesDialog(Filter As String, StartDirectory As String) As Dictionary(Of String, String)
    Function SaveFileDialog(Filter As String, StartDirectory As String, Optional Filename As String = "") As String
    Sub DisplaySingleContainerWindow(ContainerView As Object, DataContext As Object)
    Sub PopoutWindow(DisplayContainerViewModel As DisplayContainerViewModel)
    Sub BringWindowIntoView(AttachedViewModelID As Guid)

    Sub SearchForm(UserControl As Object, SearchFormText As String)
End Interface
