' Wraps a MessageContentManagerViewModel inside a dialog and forwards listing, view-mode, toolbar,
' command, save and data-load work to it, with the dialog base acting first where both apply. The
' manager is created in InitialiseViewModel, so that call must come before any forwarding member,
' because none of them checks the manager for null. Toolbar visibility and commands reach the
' manager only when the base leaves them undecided or unprocessed.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.DataProxy

Namespace Global.Tortenix.Xperios.ViewModels

Public Class MessageContentSystemViewModel
  Inherits DialogViewModel

#Region "View Only Properties"

  Private m_MessageContentManagerViewModel As MessageContentManagerViewModel

  Public Property MessageContentManagerViewModel As MessageContentManagerViewModel
    Get
      Return m_MessageContentManagerViewModel
    End Get
    Set(value As MessageContentManagerViewModel)
      ' The notification is raised only when ChangePropertyValue returns True.
      If ChangePropertyValue(Of MessageContentManagerViewModel)(m_MessageContentManagerViewModel, value, "") Then
        RaisePropertyChanged("MessageContentManagerViewModel")
      End If
    End Set
  End Property

#End Region

#Region "Constructor"

  Public Sub New()
    MyBase.New()

  End Sub

#End Region

#Region "Listing Functions"

  Public Overrides Function InitialiseList(ByVal Param As String) As ILKBaseViewModelCollection

    Return MessageContentManagerViewModel.InitialiseList(Param)
  End Function

#End Region

  Public Overrides Sub InitialiseViewModel()
    ' This view model is passed as both root and parent of the manager, and the manager is
    ' assigned before the base call so it already exists while base initialisation runs.
    MessageContentManagerViewModel = New MessageContentManagerViewModel(Me, Me)
    MyBase.InitialiseViewModel()
  End Sub

  Public Overrides Sub ViewModeChanged()
    MessageContentManagerViewModel.ViewModeChanged()
    MyBase.ViewModeChanged()
  End Sub

#Region "Toolbar Items"
  ''' <summary>
  ''' The base items come first, the manager's items are appended to the same ToolBarItems list, and
  ''' that list is returned.
  ''' </summary>
  Public Overrides Function DefineMenuToolBar() As System.Collections.Generic.List(Of ToolBarItem)
    MyBase.DefineMenuToolBar()

    ToolBarItems.AddRange(MessageContentManagerViewModel.DefineMenuToolBar)

    Return ToolBarItems
  End Function

  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

    Dim ShowTool As Boolean?

    ShowTool = MyBase.ShowToolBarTool(ToolBarItemKey)

    ' Nothing from the base means it has no answer for this key, so the manager decides; a True or
    ' False from the base is final.
    If ShowTool Is Nothing Then

      ShowTool = MessageContentManagerViewModel.ShowToolBarTool(ToolBarItemKey)

    End If

    Return ShowTool
  End Function

#End Region

#Region "Command Processing"

  Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As System.Threading.Tasks.Task(Of Core.CommandReplyContext)

    Dim CommandReply As CommandReplyContext

    CommandReply = Await MyBase.ProcessCommandAsync(Param)

    If CommandReply.CommandProcessed Then

      'No Further commands - we have returned from the dialog processing
      Return CommandReply
    End If

    Return Await MessageContentManagerViewModel.ProcessCommandAsync(Param)

  End Function

  Public Overrides Async Function SaveDataAsync() As Task(Of Core.ServerReplyContext)

    Dim ServerReply As ServerReplyContext
    ServerReply = Await MessageContentManagerViewModel.SaveDataAsync

    ' Only a successful save clears the modified flag and returns to view mode; after a failure,
    ' Modified and ViewMode keep their current values.
    If ServerReply.Success Then

      Modified = False
      ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

    End If

    Return ServerReply
  End Function

#End Region

#Region "Dataload"

#Region "Data Initialisation"
  Public Overrides Async Function InitialiseDataloadAsync() As System.Threading.Tasks.Task(Of Core.ServerReplyContext)

    ' Standard menu actions are switched off before the manager loads its data.
    UseStandardMenuActions = False

    Dim ServerReply As ServerReplyContext
    ServerReply = Await MessageContentManagerViewModel.InitialiseDataloadAsync

    Return ServerReply
  End Function

#End Region

#End Region

End Class

End Namespace
