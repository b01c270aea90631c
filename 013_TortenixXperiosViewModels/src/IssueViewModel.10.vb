' Handles an issue's event history and the edit, close and status-change commands that write the
' issue record back to the server. Each command first sets UseMaster from the operation mode and
' awaits EnsureItemLoadedAsync. It then changes ItemModel and saves it through an IssueProxy. Only
' after that save succeeds does it add an IssueEventModel and save it with
' IssueEventViewModelCollection.UpdateListAsync. Bound status properties and the parent collection
' are refreshed last, so a failed save at either step leaves the screen showing the old state.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientShared
Imports VelneNor.SDK

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Issue Events"

    ''' <summary>
    ''' Loads the events for IssueID into IssueEventViewModelCollection. The collection is created
    ''' on the first call and reused after that, so later calls reload into the same instance.
    ''' </summary>
    Async Function LoadIssueEventsAsync() As Task

        ' The collection takes the parent's operation mode, the root view model and this issue.
        ' The edit, close and status commands add their events to it, so they depend on this
        ' method having run first.
        If IssueEventViewModelCollection Is Nothing Then
            IssueEventViewModelCollection = New IssueEventViewModelCollection(ParentCollection.OperationMode, RootViewModel, Me)
        End If


        Dim SCR = Await IssueEventViewModelCollection.GetLookupByIssueIDAsync(IssueID, True)
        ' The list is refreshed before the result is checked, so the bound list is redrawn even
        ' when the lookup fails.
        IssueEventViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetToFirstRecord)
        If SCR.Success = False Then
            BaseViewModel.DisplayErrorMessage("LoadIssueEvents", SCR.ErrorContext)
            Return
        End If

        ' Sentiment is calculated only in AssistanceManager mode, and only when the events loaded
        ' successfully.
        If ParentCollection.OperationMode = AssistanceOperationModeEnum.AssistanceManager Then
            CalculateSentiment()
        End If

    End Function

    ''' <summary>
    ''' Copies the edited fields into ItemModel, saves the issue, then records a "changes made"
    ''' event that includes EditReason. It returns a failed CommandReplyContext when either save
    ''' fails, and Modified is cleared only when both succeed.
    ''' </summary>
    Private Async Function ConfirmEditAsync() As Task(Of CommandReplyContext)

        ' UseMaster is True only in AssistanceRequired mode. The proxy below and the event
        ' collection use the same test.
        UseMaster = ParentCollection.OperationMode = AssistanceOperationModeEnum.AssistanceRequired

        ' ItemModel must be loaded before the bound field values are copied onto it.
        Await EnsureItemLoadedAsync()

        'Modify the main record within this viewmodel
        ItemModel.Description = Description
        ItemModel.ModelNumber = ModelNumber
        ItemModel.HoursDiscussed = HoursDiscussed
        ItemModel.SerialNumber = SerialNumber
        ItemModel.IssueFor = IssueFor
        ItemModel.EditReason = EditReason
        ' The edit selections that EditIssue filled are written back; the member selection has
        ' already set AllocatedToContactID.
        IssueClassification = SelectedIssueClassificationLK?.ID
        ' The selection lookups are written back in two ways. Classification and team use ?.ID, so
        ' no selection clears them to Nothing. Severity and area are assigned only when a
        ' selection exists, so no selection keeps their previous value.
        If SelectedIssueSeverityLK IsNot Nothing Then IssueSeverity = SelectedIssueSeverityLK.ID
        If SelectedIssueAreaLK IsNot Nothing Then IssueArea = SelectedIssueAreaLK.ID
        IssueTeam = SelectedIssueTeamLK?.ID

        ' MarkAsModified flags the model as changed before it is handed to UpdateIssueModelAsync.
        ItemModel.LastUpdateDateTime = DateTime.Now
        ItemModel.MarkAsModified()


        Dim SRC As ServerReplyContext

        Using Proxy As New IssueProxy(ParentCollection.OperationMode = AssistanceOperationModeEnum.AssistanceRequired, False)
            SRC = Await Proxy.UpdateIssueModelAsync(ItemModel)
        End Using

        ' If the issue save fails, no event is written and Modified stays set.
        If SRC.Success = False Then
            BaseViewModel.DisplayErrorMessage("EditIssue", SRC.ErrorContext)
            Return New CommandReplyContext(False)
        End If

        'Add the edit event to the EventCollection
        'Link ID, Soobleid, description, isuueid date etc.

        Dim NewMessage As IssueEventModel

        ' Example: in AssistanceManager mode the event is stored with type "P"; in any other mode
        ' it keeps "D".
        Dim EventType As String = "D" 'Default to comments since they are not so specific
        If ParentCollection.OperationMode = AssistanceOperationModeEnum.AssistanceManager Then
            EventType = "P" 'Client modify PromptChange
        End If

        ' The event gets a new Guid as its ID. The raiser is the current user's contact ID and
        ' their first and last name joined by a space. The detail is the localized "Changes have
        ' been Made" text followed by ": " and EditReason.
        NewMessage = New IssueEventModel With {.IssueID = IssueID,
                                               .IssueEventID = Guid.NewGuid,
                                               .IssueEventDateTime = DateTime.Now,
                                               .EventType = EventType,
                                               .RaisedByZendevioID = CurrentUserModel.ContactModel.ZendevioContactID,
                                               .RaisedByName = CurrentUserModel.ContactModel.FirstName & " " & CurrentUserModel.ContactModel.LastName,
                                               .IssueEventDetail = XperiosLanguage.GetLanguageString("ChangesHaveBeenMade", "Changes have been Made") & ": " & EditReason}

        Dim EventVisibleToUser As Boolean = False

        EventVisibleToUser = True

        ' The new event view model is built on IssueEventViewModelCollection. The UpdateListAsync
        ' call on that collection below then saves the collection with ObjectStateActionEnum.OK.
        Dim NewVM As New IssueEventViewModel(IssueEventViewModelCollection, EventVisibleToUser, NewMessage, Nothing, False)

        IssueEventViewModelCollection.UseMaster = ParentCollection.OperationMode = AssistanceOperationModeEnum.AssistanceRequired
        SRC = Await IssueEventViewModelCollection.UpdateListAsync(ObjectStateActionEnum.OK)
        If SRC.Success Then

            'Refresh the form
            IssueEventViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetToFirstRecord)

            ' Modified is cleared only after both the issue and its event have been saved.
            Modified = False

            Return New CommandReplyContext(True)
        Else
            BaseViewModel.DisplayErrorMessage("EditDetail_Label", SRC.ErrorContext)
            Return New CommandReplyContext(False)
        End If


    End Function

    ''' <summary>
    ''' Closes the issue by setting status "C" on ItemModel and on the lookup model, saving it, then
    ''' recording a closing event. On success it refreshes the bound status properties and the
    ''' parent list.
    ''' </summary>
    Private Async Function CloseIssueAsync() As Task(Of CommandReplyContext)


        UseMaster = ParentCollection.OperationMode = AssistanceOperationModeEnum.AssistanceRequired


        'Update the Issuestatus of this record
        Await EnsureItemLoadedAsync()

        ' An existing ResolvedDate is kept. Only an unresolved issue gets the close time as its
        ' resolved date.
        If ResolvedDate Is Nothing Then
            ResolvedDate = DateTime.Now
        End If

        ' The lookup model is updated only when LKIssueViewModel exists. Rating is copied there
        ' and not onto ItemModel.
        If LKIssueViewModel IsNot Nothing Then
            LKIssueViewModel.LKIssueModel.IssueStatus = "C"
            LKIssueViewModel.LKIssueModel.Rating = Rating
            LKIssueViewModel.LKIssueModel.ResolvedDate = ResolvedDate
        End If

        Dim SRC As ServerReplyContext

        ItemModel.IssueStatus = "C"
        ItemModel.LastUpdateDateTime = DateTime.Now
        ItemModel.MarkAsModified()

        SRC = New ServerReplyContext
        Using Proxy As New IssueProxy(ParentCollection.OperationMode = AssistanceOperationModeEnum.AssistanceRequired, False)
            SRC = Await Proxy.UpdateIssueModelAsync(ItemModel)
        End Using

        If SRC.Success = False Then
            BaseViewModel.DisplayErrorMessage(XperiosLanguage.GetLanguageString("CloseIssue_Label", "Close Issue"), SRC.ErrorContext)
            Return New CommandReplyContext(False)
        End If

        'Add the CloseIssue event to the EventCollection 
        Dim EventTYpe As String = "H"
        ' Example: when OperationMode equals zero the closing event has type "U"; in every other
        ' mode it has "H".
        If ParentCollection.OperationMode = 0 Then
            EventTYpe = "U"
        End If

        'Link ID, Soobleid, description, isuueid date etc.
        Dim NewMessage = New IssueEventModel With {.IssueID = IssueID,
                                               .IssueEventID = Guid.NewGuid,
                                               .IssueEventDateTime = DateTime.Now,
                                               .EventType = EventTYpe,
                                               .RaisedByZendevioID = CurrentUserModel.ContactModel.ZendevioContactID,
                                               .RaisedByName = CurrentUserModel.ContactModel.FirstName & " " & CurrentUserModel.ContactModel.LastName,
                                               .IssueEventDetail = XperiosLanguage.GetLanguageString("IssueClosedMessage", "Issue has been closed.")}

        ' The closing event is created as visible to the user.
        Dim EventVisibleToUser As Boolean = True

        Dim NewVM As New IssueEventViewModel(IssueEventViewModelCollection, EventVisibleToUser, NewMessage, Nothing, False)

        IssueEventViewModelCollection.UseMaster = ParentCollection.OperationMode = AssistanceOperationModeEnum.AssistanceRequired
        SRC = Await IssueEventViewModelCollection.UpdateListAsync(ObjectStateActionEnum.OK)
        If SRC.Success Then

            'Refresh the form
            IssueEventViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetToLastRecord)

            'Refresh the parent recordcollection so that the closed issues show up
            RaisePropertyChanged("IssueStatus_Formatted")
            ' These notifications make bindings re-read the status text, icon, colours and the
            ' visibility of close, rating and resolved controls, all of which depend on the new
            ' status.
            RaisePropertyChanged("IssueStatusIconPath")
            RaisePropertyChanged("IssueStatusIconForeColour")
            RaisePropertyChanged("IssueStatusIconFillColour")
            RaisePropertyChanged("CloseIssue_Visible")
            RaisePropertyChanged("RatingVisible")
            RaisePropertyChanged("Rating")
            RaisePropertyChanged("ResolvedVisible")
            ' The close-rating panel is hidden once the close has succeeded.
            CloseIssueRating_Visible = False

            ' The parent list and its tile statistics are recalculated so the closed issue shows
            ' in its new state.
            ParentCollection.RefreshCollectionList(SetCurrentRecordEnum.SetToLastRecord)
            ParentCollection.CalculateTileStatistics()

            ' After closing, the parent view switches to its support options page.
            ParentCollection.SelectedOptionIndex = IssueViewModelCollection.SelectedOptionEnum.SupportOptions

            Return New CommandReplyContext(True)
        Else
            BaseViewModel.DisplayErrorMessage(XperiosLanguage.GetLanguageString("CloseIssue_Label", "Close Issue"), SRC.ErrorContext)
            Return New CommandReplyContext(False)
        End If
    End Function


    ''' <summary>
    ''' Sets a new status code chosen by Param on both the view model and the lookup model, saves
    ''' the issue, then records a type "H" event with a fixed English message. A Param that matches
    ''' no Case changes no status, but the issue is still saved and an event with an empty message
    ''' is still added.
    ''' </summary>
    Private Async Function ChangeIssueStatusAsync(Param As String) As Task(Of CommandReplyContext)

        ' The issue save and the event save in this method pass False for the master flag instead
        ' of using UseMaster.
        UseMaster = ParentCollection.OperationMode = AssistanceOperationModeEnum.AssistanceRequired

        'Update the Issuestatus of this record
        Await EnsureItemLoadedAsync()

        ' EventMessage stays empty unless Param matches one of the cases below.
        Dim EventMessage As String = ""

        Select Case Param
            ' Resolving always replaces ResolvedDate with the current time.
            Case "ResolveIssue"
                IssueStatus = "R"
                ResolvedDate = DateTime.Now
                LKIssueViewModel.LKIssueModel.IssueStatus = "R"
                LKIssueViewModel.LKIssueModel.ResolvedDate = DateTime.Now
                EventMessage = "Issue has been Resolved"
            Case "AwaitingRelease"
                LKIssueViewModel.LKIssueModel.IssueStatus = "A"
                IssueStatus = "A"

                'If the issue is resolved and awaiting release it means premature resolving!
                If ResolvedDate Is Nothing Then
                    LKIssueViewModel.LKIssueModel.ResolvedDate = DateTime.Now
                    ResolvedDate = DateTime.Now
                End If
                EventMessage = "Issue has been Resolved and the solution is Awaiting Release"
            Case "FeatureRequest"
                LKIssueViewModel.LKIssueModel.IssueStatus = "F"
                IssueStatus = "F"
                EventMessage = "This Issue has been judged to require a new feature within the system.  This request will be evaluted and further details will follow"
            Case "Indevelopment"
                LKIssueViewModel.LKIssueModel.IssueStatus = "D"
                IssueStatus = "D"
                EventMessage = "Issue requires a modification or fix to the system.  The work involved is currently in development"
            Case "ConsultationRequired"
                LKIssueViewModel.LKIssueModel.IssueStatus = "N"
                IssueStatus = "N"
                EventMessage = "Issue requires more discussion."
            Case "AwaitingDevelopment"
                LKIssueViewModel.LKIssueModel.IssueStatus = "W"
                IssueStatus = "W"
                EventMessage = "Issue requires development and the work involved is currently in the development que"
            Case "ToHelpDesk"
                ' Example: with IssueTeam set the status becomes "T"; with IssueTeam Nothing it
                ' becomes "H". Both paths use the same message.
                If IssueTeam IsNot Nothing Then
                    LKIssueViewModel.LKIssueModel.IssueStatus = "T"
                    IssueStatus = "T"
                Else
                    LKIssueViewModel.LKIssueModel.IssueStatus = "H"
                    IssueStatus = "H"
                End If
                EventMessage = "Issue requires more investigation and has been returned to the Help Desk"
        End Select

        ' Only the timestamp is set directly on ItemModel here; the status was changed through the
        ' IssueStatus property.
        ItemModel.LastUpdateDateTime = DateTime.Now

        Dim SRC As New ServerReplyContext

        ' The proxy is created with False for both arguments, regardless of the operation mode.
        Using Proxy As New IssueProxy(False, False)
            SRC = Await Proxy.UpdateIssueModelAsync(ItemModel)
        End Using

        ' On a failed issue save, the method returns before any status-change event is written.
        If SRC.Success = False Then
            BaseViewModel.DisplayErrorMessage("ChangeIssueStatus", SRC.ErrorContext)
            Return New CommandReplyContext(False)
        End If

        'Add the status change event to the EventCollection 
        Dim NewMessage As New IssueEventModel With {.IssueID = IssueID,
                                               .IssueEventID = Guid.NewGuid,
                                               .IssueEventDateTime = DateTime.Now,
                                               .EventType = "H",
                                               .RaisedByZendevioID = CurrentUserModel.ContactModel.ZendevioContactID,
                                               .RaisedByName = CurrentUserModel.ContactModel.FirstName & " " & CurrentUserModel.ContactModel.LastName,
                                               .IssueEventDetail = EventMessage}

        Dim NewVM As New IssueEventViewModel(IssueEventViewModelCollection, True, NewMessage, Nothing, False)

        ' The event collection is saved with UseMaster False, to match the issue save above.
        IssueEventViewModelCollection.UseMaster = False
        SRC = Await IssueEventViewModelCollection.UpdateListAsync(ObjectStateActionEnum.OK)
        If SRC.Success Then

            'Refresh the form
            IssueEventViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetToLastRecord)

            'Refresh the parent recordcollection so that the changed issues show up
            RaisePropertyChanged("IssueStatus_Formatted")
            RaisePropertyChanged("IssueStatusIconPath")
            RaisePropertyChanged("IssueStatusIconForeColour")
            RaisePropertyChanged("IssueStatusIconFillColour")
            ' These notifications let bindings re-read the status display and the resolve and
            ' resolved visibility after the status changed.
            RaisePropertyChanged("ResolveIssue_Visible")
            RaisePropertyChanged("ResolvedVisible")
            ParentCollection.RefreshCollectionList(SetCurrentRecordEnum.SetToLastRecord)
            ParentCollection.CalculateTileStatistics()

            ' Modified is cleared only when both the issue and the event have been saved.
            Modified = False

            Return New CommandReplyContext(True)
        Else
            BaseViewModel.DisplayErrorMessage(XperiosLanguage.GetLanguageString("ResolveIssue_Label", "Resolve Issue"), SRC.ErrorContext)
            Return New CommandReplyContext(False)
        End If
    End Function


#End Region



End Class
