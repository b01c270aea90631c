' Keeps the collection's issue view models in step with the issue proxy and raises throttled
' console notifications about updated issues. LoadLookupCurrentItemsAsync pulls the full lookup
' list, updates matching view models and builds new ones, then counts issues through
' UpdateSupportIconIssueCnt. RefreshIssueDataAsync re-fetches only the issues it is given and
' flags an update when an issue is new or its last-update time moved forward. Both methods share
' LastNotificationSent, so a notice from either one holds back the other for a minute.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class IssueViewModelCollection
  ''' <summary>
  ''' Run async refresh 
  ''' </summary>
  Public Async Function LoadLookupCurrentItemsAsync() As Task(Of ServerReplyContext)

    ' LoadingIssues keeps a second call from starting an overlapping load; such a call skips the
    ' fetch but still runs the icon count and notification below.
    If Me.LoadingIssues = False Then

      Me.LoadingIssues = True
      Using objProxy = New IssueProxy(Me.UseMaster, False)

        Dim ChgDt = Date.Now
        Dim objResponse = Await objProxy.IssueLookupAsync("")

        ' The flag must be cleared before the early return, or every later call would skip the
        ' load.
        If objResponse.Success = False Then
          Me.LoadingIssues = False
          Return objResponse.ToServerReplyContext()
        End If

        Dim objCreateList As New List(Of LKIssueModel)

        For Each objItem In objResponse.ModelList
          ' Issues are matched by IssueID, and only the first match is updated.
          Dim objFound = Me.VmList.Where(Function(f) f.IssueID = objItem.IssueID).FirstOrDefault
          If objFound Is Nothing Then
            objCreateList.Add(objItem)
          Else
            objFound.LKIssueViewModel.LKBaseModel = objItem
            ' The detail ItemModel is kept only for the issue currently selected in the list;
            ' every other matched issue has it cleared.
            If Me.CurrentListViewModel Is Nothing OrElse _
                        Me.CurrentListViewModel.IssueID <> objFound.IssueID Then
              'Clear Item Model
              objFound.ItemModel = Nothing
            End If
          End If

        Next

        For Each objItem In objCreateList
          Dim ItemLK = objItem
          Dim NewVm = New IssueViewModel(Me, True, Nothing, New LKIssueViewModel With {.LKIssueModel = ItemLK}, False)
        Next

      End Using

      Me.LoadingIssues = False

    End If

    ' CurCount is the number of issues for which UpdateSupportIconIssueCnt returns True, and it is
    ' shown in the message.
    Dim CurCount As Integer = 0
    If Me.ToolBarItem IsNot Nothing Then
      For Each objIssue In Me.VmList
        If Me.UpdateSupportIconIssueCnt(objIssue) = True Then
          CurCount += 1
        End If
      Next

      If CurCount > 0 AndAlso Me.InView = False Then
        ' No notification is raised when the current user ID equals this fixed GUID.
        If XperiosViewModel.CurrentUserModel.UserID <> Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF") Then
          ' At most one notice per minute: if the last one was sent at 10:00:00, nothing is sent
          ' until after 10:01:00.
          If Date.Now > Me.LastNotificationSent.AddMinutes(1) Then
            If Me.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired Then
              XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Message_Notification, $"You have {CurCount} updated Xperios Support Issue(s)", "", Nothing)
            Else
              XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Message_Notification, $"You have {CurCount} updated Customer Support Issue(s)", "", Nothing)
            End If
            Me.LastNotificationSent = Date.Now
          End If
        End If
      End If

    End If

    Return New ServerReplyContext()

  End Function


  ''' <summary>
  ''' Run async refresh 
  ''' </summary>
  Public Async Function RefreshIssueDataAsync(syncIssueModelList As List(Of IssueModel)) As Task(Of ServerReplyContext)

    Dim NotifyUpdates As Boolean = False
    ' One proxy serves the whole loop, and each lookup is awaited in turn.
    Using objProxy = New IssueProxy(Me.UseMaster, False)

      For Each ItemIssue In syncIssueModelList

        Dim objResponse = Await objProxy.IssueLookupItemAsync(ItemIssue.IssueID)


        ' One failed lookup ends the method, so the remaining issues, the list refresh and the
        ' notification are all skipped.
        If objResponse.Success = False Then
          Return objResponse.ToServerReplyContext()
        End If


        Dim NewItem = objResponse.Model

        If NewItem Is Nothing Then
          Continue For
        End If

        ' MinValue marks an issue that had no view model, so the check below counts it as updated.
        Dim OrigDate = Date.MinValue
        Dim FoundlViewModel = Me.VmList.Where(Function(w) w.IssueID.Equals(NewItem.IssueID)).FirstOrDefault
        If FoundlViewModel Is Nothing Then
          FoundlViewModel = New IssueViewModel(Me, True, Nothing, New LKIssueViewModel With {.LKIssueModel = NewItem}, False)
        Else
          If FoundlViewModel.LKIssueViewModel Is Nothing Then FoundlViewModel.LKViewModel = New LKIssueViewModel
          OrigDate = FoundlViewModel.LastUpdateDateTime
          FoundlViewModel.LKIssueViewModel.LKBaseModel = NewItem
          If Me.CurrentListViewModel Is Nothing OrElse _
                  Me.CurrentListViewModel.IssueID <> FoundlViewModel.IssueID Then
            'Clear Item Model
            FoundlViewModel.ItemModel = Nothing
          End If
          FoundlViewModel.RefreshPropertyValues()
        End If

        If Me.ToolBarItem IsNot Nothing Then
          ' With OrigDate 09:00, a refreshed LastUpdateDateTime of 09:05 counts as an update, and
          ' an unchanged 09:00 does not.
          If OrigDate = Date.MinValue OrElse FoundlViewModel.LastUpdateDateTime > OrigDate Then
            If Me.UpdateSupportIconIssueCnt(FoundlViewModel) = True Then
              NotifyUpdates = True
            End If
          End If
        End If

      Next

    End Using

    ' The list and tile statistics are rebuilt only while the collection is on screen; off screen
    ' the user gets a notification instead.
    If Me.InView = True Then
      Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentToNext)
      Me.CalculateTileStatistics()
    End If

    If NotifyUpdates = True _
            AndAlso Me.InView = False _
            AndAlso XperiosViewModel.CurrentUserModel.UserID <> Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF") Then
      ' This uses the same one-minute throttle as the lookup load, but the message carries no
      ' count.
      If Date.Now > Me.LastNotificationSent.AddMinutes(1) Then
        If Me.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired Then
          XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Message_Notification, "You have updated Xperios Support Issue(s)", "", Nothing)
        Else
          XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Message_Notification, "You have updated Customer Support Issue(s)", "", Nothing)
        End If
        Me.LastNotificationSent = Date.Now

      End If

    End If


    ' Failures return early through ToServerReplyContext, so this point is reached only after
    ' every lookup has been handled.
    Return New ServerReplyContext()
  End Function


End Class
