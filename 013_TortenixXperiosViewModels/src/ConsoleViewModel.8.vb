Imports System.ComponentModel
Imports System.Data.Common
Imports System.Text
Imports Microsoft
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConsoleViewModel
    Inherits BaseViewModel
    Implements IConsoleViewModel, IHelpPopup

#Region "Methods - Single Record Card"

    Private Async Function DisplaySingleRecordCardView() As Task
        Try
            ' The reload is skipped only when the same menu key is already shown in single
            ' card mode. Any other mode or key rebuilds the panel.
            If DisplayContainerViewModel.MenuItem IsNot Nothing _
                AndAlso DisplayContainerViewModel.MenuItem.ItemKey = SelectedMenuItem.ItemKey _
                AndAlso DisplayMode = ConsoleViewDisplayModeEnum.SingleCardDataDisplay _
            Then
                'do nothing - already displaying the card view
            Else
                DisplayContainerViewModel.MenuItem = SelectedMenuItem
                ' Let container handle closing and restoring cards from storage.
                DisplayContainerViewModel.Clear()

                Dim ViewToLoad = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemRecordCardView(SelectedMenuItem.ItemKey)
                If ViewToLoad Is Nothing Then
                    BaseViewModel.DisplayErrorMessage(
                        LoadView_Label,
                        ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label, True)
                Else
                    'display single card view.
                    DisplayContainerViewModel.SetMainPanel(ViewToLoad, Nothing, SelectedMenuItem.ItemKey)
                    ' The mode is set before the first record is selected, so it stays
                    ' SingleCardDataDisplay even when the selection fails. A later call with
                    ' the same key then skips the reload.
                    DisplayMode = ConsoleViewDisplayModeEnum.SingleCardDataDisplay

                    'we should select the first record of the single card display if available
                    Dim Reply = Await DisplayContainerViewModel.SelectRecordCardAsync()
                    If Reply.Success = False Then
                        BaseViewModel.DisplayErrorMessage(
                            LoadView_Label,
                            ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label & " - " & Reply.ErrorContext.Message, True)
                    End If
                End If
            End If

        Catch ex As Exception
            BaseViewModel.DisplayErrorMessage(
                LoadView_Label,
                ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label & " - " & ex.Message, True)
        End Try


    End Function
#End Region

#Region "Methods - Library"
    Private Async Function DisplayLibraryViewAsync(IsTraining As Boolean, MenuKey As String) As Task
        Try
            Dim LibraryViewModel As LibraryViewModel = New LibraryViewModel With {
                .TrainingContent = IsTraining
            }

            Dim ViewToLoad = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemListView("Library") 'listview will call library view model

            If ViewToLoad Is Nothing Then
                BaseViewModel.DisplayErrorMessage(
                    LoadView_Label,
                    XperiosLanguage.GetLanguageString("ViewTraining_Label", "View for Training") & " " & NotImplementedError_Label, True)
            Else
                ' Ensure content view model and load lists prior to display.
                Await LibraryViewModel.LoadLibraryItemsAsync()
                DisplayContainerViewModel.SetMainPanel(ViewToLoad, LibraryViewModel, MenuKey)
                DisplayMode = ConsoleViewDisplayModeEnum.UtilityDisplay '  Do not display BREADCRUMB - ConsoleViewDisplayModeEnum.BreadcrumbListDataDisplay
            End If
        Catch ex As Exception
            BaseViewModel.DisplayErrorMessage(
                LoadView_Label,
                ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label & " - " & ex.Message, True)
        End Try
    End Function

#End Region

#Region "Methods - Terminate Existing Options"

    ''' <summary>
    ''' Returns False only when the container reports unresolved changes, and the caller must
    ''' then keep the current view. Having no container counts as nothing to close.
    ''' </summary>
    Private Async Function TerminateExistingOptionAsync() As Task(Of Boolean)

        If (DisplayContainerViewModel IsNot Nothing) Then
            If (Await DisplayContainerViewModel.UpdateRequiredAsync() = True) Then
                'reason for exit not relevant as viewmodel gone - if any user changes then record handler expected to release locks and whether saved relevant to originating form
                DisplayContainerViewModel.Clear()
            Else
                'do not unload if unresolved changes
                Return False
            End If
        End If

        Return True
    End Function
#End Region

#Region "Methods - Refresh Records if Created or Updated by Sync Process"
    ''' <summary>
    ''' Dispatch uses the exact runtime type, so a subclass or any other collection type matches
    ''' none of the branches. UpdatedList must not be Nothing, because GetType is called on it.
    ''' Nothing here catches exceptions, so they reach the caller instead of the reply.
    ''' </summary>
    Public Async Function ProcessUpdatedSyncRecordsAsync(TableName As String, UseMaster As Boolean, UpdatedList As Object) As Task(Of ServerReplyContext) Implements IConsoleViewModel.ProcessUpdatedSyncRecordsAsync

        'update appropriate data sources where applicable
        If UpdatedList.GetType Is GetType(List(Of IssueModel)) Then

            'pop up any new issues or update status of any existing
            If UseMaster = True Then
                If UserAssistantViewModel Is Nothing = False Then
                    'pause before adding issues to avoid glitching when clicking issue
                    While UserAssistantViewModel.IssueViewModelCollection.LoadingIssues = True
                        ' This polls every 500 ms with no time limit. It continues only once
                        ' LoadingIssues turns False, so a flag that stays True holds the sync
                        ' reply here.
                        Await Task.Delay(500)
                    End While
                    Await UserAssistantViewModel.IssueViewModelCollection.RefreshIssueDataAsync(UpdatedList)
                Else
                    'members client side does not need to cache issues
                End If
            Else 'use slave
                If ClientAssistantViewModel Is Nothing = False Then
                    'pause before adding issues to avoid glitching when clicking issue
                    While ClientAssistantViewModel.IssueViewModelCollection.LoadingIssues = True
                        Await Task.Delay(500)
                    End While

                    Await ClientAssistantViewModel.IssueViewModelCollection.RefreshIssueDataAsync(UpdatedList)
                End If
            End If
        End If

        ' Since the type match is exact, at most one of these three branches runs per call.
        If UpdatedList.GetType Is GetType(List(Of BankHolidayModel)) Then
            'bank holiday list in xperios view model will have been updated so need to update the viewmodels in the schedule and clock view models       
            XperiosViewModel.BankHolidayModelList.Clear()
            Await ScheduleViewModel.LoadBankHolidaysAsync()
        End If

        If UpdatedList.GetType Is GetType(List(Of AdvertModel)) Then
            Adverts.Clear()
            AdvertsLoaded = Nothing
            Await GetNextAdvertAsync()
        End If

        ' This always returns a new ServerReplyContext, whatever was refreshed.
        Return New ServerReplyContext
    End Function

#End Region

#Region "Methods - Release Notes"

    Private Async Function LoadReleaseNoteAsync() As Task
        Using Proxy As New ReleaseNoteProxy(True, False)

            Dim Reply = Await Proxy.SelectLatestAsync()
            If Reply.Success = True Then
                ' Only the first model in the list is used, and an empty list leaves the
                ' existing view model untouched.
                If Reply.ModelList.Count > 0 Then
                    ' The view model is assigned before the blob read, so a failed or empty
                    ' read still leaves it set with HTMLBody unchanged.
                    ReleaseNote_SelectLatestViewModel = New ReleaseNote_SelectLatestViewModel(Nothing, False) With {
                        .ItemModel = Reply.ModelList(0)
                    }

                    Using AzureManager As New AzureBlobManagerProxy
                        ' The blob name is the release note value lowercased, so it only
                        ' matches blobs stored under lowercase names.
                        Dim ReplyText = Await AzureManager.ReadByteArrayAsync(Core.DataEnums.AzureStoreAccountEnum.Marketing, 100001, "ReleaseNotes", ReleaseNote_SelectLatestViewModel.ReleaseNote.ToString.ToLower)
                        If ReplyText.Success = True Then
                            If ReplyText.ReplyObject IsNot Nothing Then
                                ' ASCII decoding turns every byte above 0x7F into '?'.
                                ReleaseNote_SelectLatestViewModel.HTMLBody = Encoding.ASCII.GetString(ReplyText.ReplyObject)
                            End If
                        End If

                    End Using
                End If

            End If
        End Using
    End Function

#End Region

End Class
