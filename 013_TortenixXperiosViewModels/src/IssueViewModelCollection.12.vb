' Handles the issue list's string-named commands by dispatching on the command name and updating
' the shared view-model state that the bound views read, such as the selected option, page number,
' status filter, new-event draft and attachment lists. Most branches only set properties and
' return. The "Create", "CreateNewEvent" and "QueryKB" branches await the collection's async
' helpers before adjusting navigation. The "NewEvent" branch prepares the draft that
' "CreateNewEvent" later submits, so it must run first.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

Partial Public Class IssueViewModelCollection

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        ' CStr turns a Nothing parameter into Nothing, which Visual Basic compares equal to an
        ' empty string, so it matches no name and reaches Case Else.
        Select Case CStr(Param)

            Case "RaiseIssuePage"
                ' Opening the raise-issue page always starts the paging at page 1, whatever page
                ' was shown before.
                NewIssuePageNo = 1
                Return New CommandReplyContext(True)

            Case "QuitPage"

                Return New CommandReplyContext(True)

            Case "CloseSupportRequest"
                ClearStatusFilter = False
                ' Restores the option index saved before the support-request view was opened,
                ' falling back to index 0.
                SelectedOptionIndex = If(PreviousSelectedOptionIndex <> Nothing, PreviousSelectedOptionIndex, 0)
                Return New CommandReplyContext(True)

            Case "NewEvent"
                Dim IssueVM As IssueViewModel = SelectedIssueViewModel

                ' An empty IssueID means the selected issue can't take an event, so the user is
                ' told to re-select it instead of getting a draft.
                If Not IssueVM.IssueID = Nothing Then
                    ExecutingCommand = False
                    PrivateNote_Checked = False
                    ChangedIssueStatus_Checked = True

                    If OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager Then
                        ' Only in manager mode does the stage mirror the issue's status, for
                        ' example status "F" gives stage "F" while status "H" gives "U". Outside
                        ' manager mode the stage is always "U".
                        If IssueVM.IssueStatus = "R" Then
                            IssueStage = "R"
                        ElseIf IssueVM.IssueStatus = "F" Then
                            IssueStage = "F"
                        ElseIf IssueVM.IssueStatus = "A" Then
                            IssueStage = "A"
                        Else
                            IssueStage = "U"
                        End If
                    Else
                        IssueStage = "U"
                    End If

                    ' Fresh text and attachment collections mean files or pastes from an earlier
                    ' draft don't carry into this one.
                    NewEventDetail = ""
                    NewEventUploadFileList = New ObservableCollection(Of String)

                    NewEventPasteList = New ObservableCollection(Of ClipboardContent)
                    IssueVM.NewEventTab_Visible = True
                    IssueVM.IssueDetailTabIndex = 1
                    ' Runs after the tab flags change so the toolbar reflects the newly shown
                    ' event tab.
                    ToolbarCoordinator.RefreshToolbarOnce()
                Else
                    DisplayMessage("Issue Status", "Issue Status has Changed - Please re-select this issue before adding a new Event")
                End If


                Return New CommandReplyContext(True)

            Case "Create"

                Await CreateIssueAsync()
                ' After creation the view switches to the full issue list.
                SelectedOptionIndex = SelectedOptionEnum.AllIssues


                Return New CommandReplyContext(True)

            Case "CreateNewEvent"
                ' The default event type depends on the role, "H" for a manager and "U" otherwise.
                ' Stage "P" or "S" overrides both, so a manager with stage "R" gets "H", but stage
                ' "P" gives "P".
                Dim eventType As String = If(OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager, "H", "U")

                If IssueStage = "P" Then
                    eventType = "P"
                ElseIf IssueStage = "S" Then
                    eventType = "S"
                End If

                Await CreateEventAsync(eventType)

                ' These resets run only after CreateEventAsync completes, so the draft tab closes
                ' and Modified clears once the event has been sent.
                SelectedIssueViewModel.NewEventTab_Visible = False
                SelectedIssueViewModel.IssueDetailTabIndex = 0
                ClearStatusFilter = False
                SelectedOptionIndex = If(PreviousSelectedOptionIndex <> Nothing, PreviousSelectedOptionIndex, 0)
                Modified = False

                Return New CommandReplyContext(True)


            Case "QueryKB"
                Await GetSolutionsAsync(QueryQuestion)
                Return New CommandReplyContext(True)

            Case "Popout"
                ' The view loader is resolved from the bootstrapper's container at the time of the
                ' call rather than held as a field.
                Dim popoutServices As IViewLoader = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader)
                popoutServices.PopoutWindow(DisplayContainerViewModel)

                Return New CommandReplyContext(True)


            Case "DoubleClick"

                Return New CommandReplyContext(True)

            Case "GetStarted"
                SelectedOptionIndex = SelectedOptionEnum.GetStarted

                Return New CommandReplyContext(True)

            Case "Documentation"
                Dim Link = "http://help.example"
                ' UseShellExecute lets the operating system open the address in the default
                ' browser. Without it, Process.Start would try to run the string as an executable.
                System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(Link) With {.UseShellExecute = True})

                Return New CommandReplyContext(True)

            Case "KnowledgeBase"
                SelectedOptionIndex = SelectedOptionEnum.KnowledgeBase
                Return New CommandReplyContext(True)

            Case "EnsembleNews"
                SelectedOptionIndex = SelectedOptionEnum.EnsembleNews
                Return New CommandReplyContext(True)

            Case "EnsembleForums"
                SelectedOptionIndex = SelectedOptionEnum.EnsembleForums
                Return New CommandReplyContext(True)

            Case "NewSupportRequest"
                SelectedOptionIndex = SelectedOptionEnum.NewIssue
                Return New CommandReplyContext(True)

            Case "AllSupportRequests"
                ' Unlike the other list-opening commands, this one sets ClearStatusFilter to True
                ' so the full list isn't narrowed by status.
                ClearStatusFilter = True
                SelectedOptionIndex = SelectedOptionEnum.AllIssues
                Return New CommandReplyContext(True)

            Case "PreviousPage"
                ' Paging changes are made only through NewIssuePageNo. This branch and the next
                ' move it by one in either direction.
                NewIssuePageNo -= 1
                Return New CommandReplyContext(True)

            Case "NextPage"
                NewIssuePageNo += 1

                Return New CommandReplyContext(True)

            Case "ShowClipboardImage"
                ' Toggles the preview of the selected pasted image on and off.
                ShowClipboardContentImage = Not ShowClipboardContentImage

                Return New CommandReplyContext(True)


            Case "OpenAttachment"
                ' A selected pasted item takes priority: each file in its list is opened with its
                ' associated application. Otherwise the selected upload path is opened.
                If SelectedClipboardContent IsNot Nothing Then
                    For Each Link In SelectedClipboardContent.FileList
                        System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(Link) With {.UseShellExecute = True})
                    Next
                Else
                    System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(SelectedUploadFile) With {.UseShellExecute = True})
                End If

                Return New CommandReplyContext(True)

            Case "DeleteAttachment"
                If SelectedClipboardContent IsNot Nothing Then
                    ' Hiding the preview after removal keeps it from showing content that is no
                    ' longer in the list.
                    PasteList.Remove(SelectedClipboardContent)
                    ShowClipboardContentImage = False
                Else
                    UploadFileList.Remove(SelectedUploadFile)
                End If

                Return New CommandReplyContext(True)

            Case "NewEventShowClipboardImage"
                ' This branch and the next two repeat the attachment handling above, but act on
                ' the new-event draft's own lists and selections.
                NewEventShowClipboardContentImage = Not NewEventShowClipboardContentImage

                Return New CommandReplyContext(True)

            Case "NewEventOpenAttachment"
                If NewEventSelectedClipboardContent IsNot Nothing Then
                    For Each Link In NewEventSelectedClipboardContent.FileList
                        System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(Link) With {.UseShellExecute = True})
                    Next
                Else
                    System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(NewEventSelectedUploadFile) With {.UseShellExecute = True})
                End If

                Return New CommandReplyContext(True)

            Case "NewEventDeleteAttachment"
                If NewEventSelectedClipboardContent IsNot Nothing Then
                    NewEventPasteList.Remove(NewEventSelectedClipboardContent)
                    NewEventShowClipboardContentImage = False
                Else
                    NewEventUploadFileList.Remove(NewEventSelectedUploadFile)
                End If

                Return New CommandReplyContext(True)

            Case "CancelNewEvent"
                ' Cancelling only hides the draft tab and returns to the first detail tab. The
                ' draft text and lists stay as they were until the next "NewEvent".
                SelectedIssueViewModel.NewEventTab_Visible = False
                SelectedIssueViewModel.IssueDetailTabIndex = 0

                Return New CommandReplyContext(True)

            Case "OpenWithHelpDesk"
                ' Each "Open…" branch follows the same steps: reset the filters, keep the status
                ' filter active, pick the status by key, then show all issues. Because the status
                ' is set after ResetFilters, it is the last value written. If no entry has the
                ' key, FirstOrDefault yields Nothing.
                ResetFilters()
                ClearStatusFilter = False
                ' The keys are "H" here, then "F", "UR", "T", "A", "N", "W" and "D" in the
                ' branches that follow.
                SelectedStatus = SelectedStatusList.Where(Function(x) x.Key = "H").FirstOrDefault
                SelectedOptionIndex = SelectedOptionEnum.AllIssues

                Return New CommandReplyContext(True)

            Case "OpenFeatureRequest"
                ResetFilters()
                ClearStatusFilter = False
                SelectedStatus = SelectedStatusList.Where(Function(x) x.Key = "F").FirstOrDefault
                SelectedOptionIndex = SelectedOptionEnum.AllIssues

                Return New CommandReplyContext(True)

            Case "OpenWithUser"
                ResetFilters()
                ClearStatusFilter = False
                SelectedStatus = SelectedStatusList.Where(Function(x) x.Key = "UR").FirstOrDefault
                SelectedOptionIndex = SelectedOptionEnum.AllIssues

                Return New CommandReplyContext(True)

            Case "OpenAssigned"
                ResetFilters()
                ClearStatusFilter = False
                SelectedStatus = SelectedStatusList.Where(Function(x) x.Key = "T").FirstOrDefault
                SelectedOptionIndex = SelectedOptionEnum.AllIssues

                Return New CommandReplyContext(True)

            Case "OpenAwaitingSoftwareRelease"
                ResetFilters()
                ClearStatusFilter = False
                SelectedStatus = SelectedStatusList.Where(Function(x) x.Key = "A").FirstOrDefault
                SelectedOptionIndex = SelectedOptionEnum.AllIssues

                Return New CommandReplyContext(True)

            Case "OpenConsultationRequired"
                ResetFilters()
                ClearStatusFilter = False
                SelectedStatus = SelectedStatusList.Where(Function(x) x.Key = "N").FirstOrDefault
                SelectedOptionIndex = SelectedOptionEnum.AllIssues

                Return New CommandReplyContext(True)

            Case "OpenAwaitingDevelopment"
                ResetFilters()
                ClearStatusFilter = False
                SelectedStatus = SelectedStatusList.Where(Function(x) x.Key = "W").FirstOrDefault
                SelectedOptionIndex = SelectedOptionEnum.AllIssues

                Return New CommandReplyContext(True)

            Case "OpenInDevelopment"
                ResetFilters()
                ClearStatusFilter = False
                SelectedStatus = SelectedStatusList.Where(Function(x) x.Key = "D").FirstOrDefault
                SelectedOptionIndex = SelectedOptionEnum.AllIssues

                Return New CommandReplyContext(True)

            Case "SearchIssueNo"
                ' The typed search text becomes the active filter only when this command runs, and
                ' the list is rebuilt right away.
                IssueNoFilter = IssueNoSearch
                RefreshCollectionList()

                Return New CommandReplyContext(True)


            Case "Paste"
                Dim ContentData = Bootstrapper.PlatformHelper.ClipboardGet
                ' Only PNG images and file lists are added to the paste list. Any other clipboard
                ' content produces a localized error, and nothing is added.
                Select Case ContentData.ClipboardObjectType
                    Case ClipboardContent.ClipboardObjectTypeEnum.PNG, ClipboardContent.ClipboardObjectTypeEnum.FILE
                        PasteList.Add(ContentData)
                    Case Else
                        DisplayErrorMessage(XperiosLanguage.GetLanguageString("Error", "Error"), XperiosLanguage.GetLanguageString("PasteErrorMessage", "File type not accepted. Only files and images are accepted when pasting."), True)
                End Select
                Return New CommandReplyContext(True)

            ' Like "QuitPage" and "DoubleClick", these names are accepted and answered with True,
            ' but no state changes here.
            Case "SendPrompt"

                Return New CommandReplyContext(True)

            Case "ClearChat"

                Return New CommandReplyContext(True)

            Case Else

                ' This is the only branch that builds the reply with False. Every recognised name
                ' returns True, even those that do nothing here.
                Return New CommandReplyContext(False)

        End Select

    End Function

End Class
