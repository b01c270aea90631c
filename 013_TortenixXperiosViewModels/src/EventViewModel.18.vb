' Adds event-specific toolbar, tool visibility, extraction target, data loading and save checks to
' the event view model, combining its own rules with those of child collections for extras, pupil
' activities, contact ledger and activity plans. Child toolbars are merged into the shared
' ToolBarItems list after the base definition runs. Tool visibility applies tab rules around the
' base answer and falls back to child collections only when nothing has decided. Loading awaits
' each child collection before the base, and saving stops at the first failed check.
Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Partial Public Class EventViewModel
  Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Properties"

#End Region

#Region "ViewModels and Services Only"

#End Region

#Region "Commands"


#End Region

#Region "Sub New"

#End Region

#Region "Menus"

  Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

    ' The return value is discarded; only the shared ToolBarItems list is used for merging.
    MyBase.DefineMenuToolBar()

    'Add toolbar items to the base Toolbar
    XperiosViewModel.MergeToolbars(ToolBarItems, EventExtraViewModelCollection.DefineEventExtraMenuToolBar(AddressOf ShowToolBarTool))

    XperiosViewModel.MergeToolbars(ToolBarItems, PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.Event, True))

    XperiosViewModel.MergeToolbars(ToolBarItems, ContactLedgerViewModelCollection.DefineMenuToolBar())

    XperiosViewModel.MergeToolbars(ToolBarItems, ActivityPlanViewModelCollection.DefineMenuToolBar())

    Return ToolBarItems

  End Function

  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

    ' AddRecord is hidden on every tab but 0 without consulting the base.
    If ToolBarItemKey = "AddRecord" Then
      If SelectedTabIndex <> 0 Then
        Return False
      End If
    End If

    If ToolBarItemKey = "EditRecord" Then
      ' EditRecord is hidden on tabs 1 and 7; other tabs fall through to the base.
      If SelectedTabIndex = 1 OrElse SelectedTabIndex = 7 Then
        Return False
      End If
    End If

    Dim Result As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)

    ' These keys ignore the base result: shown only on tab 4 in edit mode, and DeleteExtra also
    ' needs a current extra selected.
    If ToolBarItemKey = "AddExtra" Then
      Return SelectedTabIndex = 4 AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
    End If

    If ToolBarItemKey = "DeleteExtra" Then
      Return SelectedTabIndex = 4 AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso EventExtraViewModelCollection.CurrentListViewModel IsNot Nothing
    End If

    ' Nothing means undecided; on tab 1 in browse mode the pupil activity collection answers
    ' first, then the contact ledger if it also returns Nothing.
    If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode AndAlso Result Is Nothing Then
      Select Case SelectedTabIndex
        Case 1
          Result = PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)
          If Result Is Nothing Then
            Result = ContactLedgerViewModelCollection.ShowToolBarTool(ToolBarItemKey)
          End If
      End Select

    End If

    Return Result

  End Function

  Public Overrides ReadOnly Property ExtractableViewModel As IBaseViewModel
    Get
      ' Tab 1 extracts the pupil activity collection; every other tab extracts the event itself.
      Select Case SelectedTabIndex
        Case 1
          Return PupilActivityViewModelCollection
        Case Else
          Return Me
      End Select
    End Get
  End Property

#End Region

#Region "Supporting Tasks"

#End Region

#Region "Tasks"

  Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

    ' Child loads run one after another; only the base reply is returned.
    Await PupilActivityViewModelCollection.InitialiseDataloadAsync()
    Await ContactLedgerViewModelCollection.InitialiseDataloadAsync()
    Await ContactActivityViewModelCollection.InitialiseDataloadAsync()
    Await ActivityPlanViewModelCollection.InitialiseDataloadAsync()
    Await DiaryViewModelCollection.InitialiseDataloadAsync()
    AddImageManager(DefaultImageModel.DefaultImageTypeEnum.DefaultEventImage)

    Return Await MyBase.InitialiseDataloadAsync()

  End Function

  Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

    Dim ServerReply As New ServerReplyContext

    ' EventDsc
    If EventDsc = "" Then
      ' Checks stop at the first failure, so only one message is shown; in VB a Nothing
      ' description also equals "".
      ServerReply.SetError("Save Event", "Please assign the Event a name", "")
      Return ServerReply

    ElseIf String.IsNullOrWhiteSpace(EventCode) OrElse Not Text.RegularExpressions.Regex.IsMatch(EventCode, "^[a-zA-Z0-9-]+$") Then
      ServerReply.SetError("Save Event", "Event Code may only contain alphanumeric characters with no spaces.", "")
      Return ServerReply

    ElseIf ServiceType_ServiceTypeCategory <> ServiceTypeModel.ServiceTypeCategoryEnum.Events Then
      ServerReply.SetError("Save Event", "Please select a Service Type with an Event Category Type", "")
      Return ServerReply

    ElseIf EndDate < StartDate Then
      ' Equal start and end dates pass; only an end before the start is rejected.
      ServerReply.SetError("Save Event", "Please ensure the Event date range is correct", "")
      Return ServerReply

    End If

    ' Base validation runs only after every local check passes.
    Return Await MyBase.OKToSaveAsync()

  End Function

#End Region

#Region "Processing"


#End Region

End Class
