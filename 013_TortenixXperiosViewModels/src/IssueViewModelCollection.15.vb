' Handles three server flows for the issue collection: looking up suggested solutions, creating a
' new issue from the wizard, and adding an event to the selected issue. GetSolutionsAsync queries
' a QnA proxy and stores the answers in QuerySolutionsList. CreateIssueAsync and CreateEventAsync
' follow the same order: save the parent data, save the event through the issue's event
' collection, and only then upload attachments for that event. CreateEventAsync then re-saves the
' selected issue with a new status and update time. Any failed save shows an error through
' DisplayErrorMessage and stops the remaining steps.
Imports System.Diagnostics.CodeAnalysis
Imports System.Reflection.Metadata
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.ClientServerComms
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Base
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.Enums.Tortenix
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModelCollection

#Region "Properties and Variables relating to the Solutions Tab"

#End Region

#Region "Methods to Get Solutions and Save New Issue to Server"
  Private Async Function GetSolutionsAsync(QueryQuestion As String) As Task(Of CommandReplyContext)
    ' This starting reply is always replaced, because both branches below assign the proxy's
    ' answer.
    Dim SolutionsReply As ServerObjectListReplyContext(Of QNAAnswer) = New ServerObjectListReplyContext(Of QNAAnswer)
    Using Proxy As QnAProxy = New QnAProxy

      'We always use the master for the Solutions. The Users Product Version is NOT a factor.
      If Me.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager Then
        ' The two modes differ only in the customer ID string and the numeric third argument
        ' passed to AskQuestionAsync. Manager mode passes the empty Guid with 1, and other modes
        ' pass the current customer's ID with 32767.
        SolutionsReply = Await Proxy.AskQuestionAsync(QueryQuestion, Guid.Empty.ToString, 1)
      Else
        SolutionsReply = Await Proxy.AskQuestionAsync(QueryQuestion, XperiosViewModel.CurrentCustomerModel.CustomerID.ToString, 32767)

      End If
    End Using

    ' On failure the existing QuerySolutionsList is left as it was, and the error context is
    ' passed back to the caller.
    If Not SolutionsReply.Success Then
      Return New CommandReplyContext(False) With {.ErrorContext = SolutionsReply.ErrorContext}
    End If

    Me.QuerySolutionsList = SolutionsReply.ObjectList
    Return New CommandReplyContext(True)
  End Function

  ''' <summary>
  ''' Saves the new issue from the wizard, then its detail as the first event with the wizard's
  ''' attachments, in the same order as CreateEventAsync.
  ''' </summary>
  Private Async Function CreateIssueAsync() As Task
    ' Both SelectedLKIssueAreaViewModel and SelectedLKIssueSeverityViewModel must be set before
    ' this runs, because their IDs are read directly. RaisedByName is the contact's first and last
    ' name joined by one space.
    Dim NewIssue As IssueModel = New IssueModel With {.IssueSummary = IssueSummary, .CustomerID = XperiosViewModel.CurrentCustomerModel.CustomerID,
                                                      .IssueArea = SelectedLKIssueAreaViewModel.ID, .IssueSeverity = SelectedLKIssueSeverityViewModel.ID,
                                                      .RaisedByZendevioID = XperiosViewModel.CurrentUserModel.ContactModel.ZendevioContactID, .RaisedByName = $"{XperiosViewModel.CurrentUserModel.ContactModel.FirstName} {XperiosViewModel.CurrentUserModel.ContactModel.LastName}"}
    Dim NewIssueVM As IssueViewModel = New IssueViewModel(Me, True, NewIssue, Nothing, False)
    ' The issue save uses the collection's own UseMaster setting. The event save below uses a flag
    ' that depends on the operation mode.
    NewIssueVM.UseMaster = UseMaster
    Dim SaveReply = Await NewIssueVM.SaveDataAsync
    ' If the issue fails to save, no event or attachments are created.
    If Not SaveReply.Success Then
      DisplayErrorMessage("Save Issue", SaveReply.ErrorContext, True, Nothing)
      Return
    End If

    Await NewIssueVM.LoadIssueEventsAsync()
    ' The event detail is the wizard's IssueDetail, then a blank line, then ProductVersion. The
    ' event type is "U" and it gets a fresh Guid.
    Dim FirstEvent As IssueEventModel = New IssueEventModel With {.IssueID = NewIssue.IssueID, .EventType = "U", .IssueEventDateTime = DateTime.Now, .IssueEventDetail = $"{IssueDetail}{vbNewLine}{vbNewLine}{ProductVersion}",
                                                                  .RaisedByZendevioID = NewIssue.RaisedByZendevioID, .RaisedByName = NewIssue.RaisedByName, .IssueEventID = Guid.NewGuid()}
    Dim EventVM As IssueEventViewModel = New IssueEventViewModel(NewIssueVM.IssueEventViewModelCollection, True, FirstEvent, Nothing, False)
    ' The event collection uses the master only in AssistanceRequired mode.
    NewIssueVM.IssueEventViewModelCollection.UseMaster = (OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired)
    Dim result = Await NewIssueVM.IssueEventViewModelCollection.UpdateListAsync(ObjectStateActionEnum.SaveDataAndUpdateListItem)
    If Not result.Success Then
      DisplayErrorMessage("Save Issue Event", result.ErrorContext, True, Nothing)
      Return
    End If
    ' Attachments are uploaded only after the event has saved, because they are tied to EventVM.
    Await CreateEventAttachmentsAsync(EventVM, UploadFileList, PasteList)
    ' The modified flag is cleared, and the list and tile statistics are refreshed, only when
    ' every save step has succeeded.
    Me.Modified = False
    Me.RefreshCollectionList()
    Me.CalculateTileStatistics()
  End Function
#End Region

#Region "Methods to Raise a new Event against an Issue"

  ''' <summary>
  ''' SelectedIssueViewModel must be set before this is called, because its ID and event collection
  ''' are used straight away.
  ''' </summary>
  Friend Async Function CreateEventAsync(EventType As String) As Task
    Dim CurrentEvent As IssueEventModel = New IssueEventModel With {.IssueID = Me.SelectedIssueViewModel.IssueID, .EventType = EventType, .IssueEventDateTime = DateTime.Now, .IssueEventDetail = $"{NewEventDetail}{vbNewLine}{vbNewLine}{ProductVersion}",
                                                                    .RaisedByZendevioID = XperiosViewModel.CurrentUserModel.ContactModel.ZendevioContactID, .RaisedByName = $"{XperiosViewModel.CurrentUserModel.ContactModel.FirstName} {XperiosViewModel.CurrentUserModel.ContactModel.LastName}",
                                                                    .IssueEventID = Guid.NewGuid()}
    Dim ModelToAdd As IssueEventViewModel = New IssueEventViewModel(Me.SelectedIssueViewModel.IssueEventViewModelCollection, True, CurrentEvent, Nothing, False)
    Me.SelectedIssueViewModel.IssueEventViewModelCollection.UseMaster = (OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired)

    Dim result = Await SelectedIssueViewModel.IssueEventViewModelCollection.UpdateListAsync(ObjectStateActionEnum.SaveDataAndUpdateListItem)

    If Not result.Success Then
      DisplayErrorMessage("Save Issue Event", result.ErrorContext, True, Nothing)
      Return
    End If
    ' This uses the NewEvent upload and paste lists, not the wizard's lists that CreateIssueAsync
    ' uses.
    Await CreateEventAttachmentsAsync(ModelToAdd, NewEventUploadFileList, NewEventPasteList)
    Me.SelectedIssueViewModel.UseMaster = UseMaster
    Me.Modified = False
    ' The selected issue is loaded before its status and update time are changed and saved.
    Dim reply = Await Me.SelectedIssueViewModel.EnsureItemLoadedAsync
    ' In manager mode the status follows IssueStage. "A", "R", "F", "D", "W" and "N" are copied
    ' unchanged, "P" and "S" keep the current status, and any other value gives "U".
    If OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager Then
      'Determine the Issue Status from the Issue Stage and set the Main Issue Status accordingly.
      Select Case IssueStage
        Case "A"
          Me.SelectedIssueViewModel.IssueStatus = "A"
        Case "R"
          Me.SelectedIssueViewModel.IssueStatus = "R"
        Case "F"
          Me.SelectedIssueViewModel.IssueStatus = "F"
        Case "D"
          Me.SelectedIssueViewModel.IssueStatus = "D"
        Case "W"
          Me.SelectedIssueViewModel.IssueStatus = "W"
        Case "N"
          Me.SelectedIssueViewModel.IssueStatus = "N"
        Case "P", "S"
          'In Progress and Suspended leave the Issue Status unchanged.
        Case Else
          Me.SelectedIssueViewModel.IssueStatus = "U"
      End Select
    Else
      ' In other modes the status becomes "T" when the issue has a team and "H" when it does not.
      Me.SelectedIssueViewModel.IssueStatus = If(Me.SelectedIssueViewModel.IssueTeam.HasValue, "T", "H")
    End If

    Me.SelectedIssueViewModel.LastUpdateDateTime = DateTime.Now
    Dim SaveReply = Await Me.SelectedIssueViewModel.SaveDataAsync
    If Not SaveReply.Success Then
      DisplayErrorMessage("Save Issue Event", SaveReply.ErrorContext, True, Nothing)
    Else
      ' These notifications are raised only after a successful save, so that bound values derived
      ' from the update time and status are refreshed.
      SelectedIssueViewModel.RaisePropertyChanged("LastUpdateDateTime_Formatted")
      SelectedIssueViewModel.RaisePropertyChanged("IssueStatusIconFillColour")
      SelectedIssueViewModel.RaisePropertyChanged("IssueStatusIconPath")
      Me.SelectedIssueViewModel.IssueEventViewModelCollection.RefreshCollectionList()
      Me.CalculateTileStatistics()
    End If
  End Function

#End Region

#Region "Methods to collate Dashboard Statistics"

#End Region

#Region "CREATE ISSUE FORM / EVENT CONSTRUCTION Properties and Methods"

#End Region

End Class
