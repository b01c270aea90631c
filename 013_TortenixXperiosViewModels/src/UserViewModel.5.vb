' Saves a user record through the server proxy, then brings the user lookup list and the sync
' store into line with it. SaveDataAsync runs user-code hooks before and after the proxy update.
' When that update succeeds, it clears the modified flag and refreshes the console's user lookup
' collection, if one is shown. It also updates each filtered user-right entry and finally accepts
' the model's changes. Both UpdateLKDataAsync overloads send a fresh copy of the user's settings
' to the sync store, or delete the user there. Only the two-argument overload also adds, replaces
' or removes the matching lookup entry. These updates branch on the item model's added, modified
' and deleted state, and AcceptAllChanges is called only after them.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class UserViewModel
    Inherits RecordCardBaseViewModel(Of UserModel)
    Implements IContactTypeViewModel, IActivityClientViewModel
#Region "Save"
    ''' <summary>
    ''' The reply returned is the last one assigned, so a failure at any checked step stops the
    ''' later steps and is passed back to the caller.
    ''' </summary>
    Public Async Overrides Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ServerReply = Await BeforeUpdateProcessUserCodeAsync()

        If ServerReply.Success Then
            Dim UserProxy As New UserProxy(Me.UseMaster, False)

            ' An unchanged record skips the proxy update entirely and goes straight to the
            ' after-process hook at the end.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                ServerReply = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages and UpdateProgress are each raised by one for every save of a
                ' changed record.
                UpdateStages += 1

                ServerReply = Await UserProxy.UpdateUserModelAsync(Me.ItemModel)

                Me.UpdateProgress += 1

                ' If the proxy update fails, Modified stays set, no changes are accepted, and the
                ' after-process hook is skipped because it also checks Success.
                If ServerReply.Success Then
                    ServerReply = Await AfterUpdateUserCodeAsync()

                    If ServerReply.Success Then
                        Me.Modified = False
                        Dim LKViewModelCollection As LKUserViewModelCollection = Nothing
                        ' A lookup collection is used only when the display container currently
                        ' holds a user lookup collection; otherwise Nothing is passed and only the
                        ' sync store is updated.
                        If (TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKUserViewModelCollection) Then
                            LKViewModelCollection = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKUserViewModelCollection)
                        End If

                        Await UpdateLKDataAsync(UserProxy, LKViewModelCollection)

                        If LKViewModelCollection IsNot Nothing Then
                            LKViewModelCollection.RefreshLookupList()
                        End If

                        Dim UserRightProxy As New UserRightProxy(Me.UseMaster, False)

                        Dim UserRightViewModel As UserRightViewModel

                        ' Only rights in the filtered list that have an item model are synced, and
                        ' all of them share one UserRightProxy.
                        For Each UserRightViewModel In Me.UserRightViewModelCollection.VmFilteredList
                            If UserRightViewModel.ItemModel IsNot Nothing Then
                                Await UserRightViewModel.UpdateLKDataAsync(UserRightProxy)
                            End If
                        Next

                        Me.UserRightViewModelCollection.RefreshDependantList()

                        RaisePropertyChanged("LKViewModel")

                        ' Called last, after every step that reads the added, modified or deleted
                        ' state has run.
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If
            End If

            If ServerReply.Success Then
                ServerReply = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If

        Return ServerReply
    End Function
#End Region
#Region "Update Lookup Data"
    Public Async Function UpdateLKDataAsync(ByVal UserProxy As UserProxy, ByVal LKUserViewModelCollection As LKUserViewModelCollection) As Task
        If Me.ItemModel.WasAddedOrModified Then
            ' A new UserModel is built from the view model's settings rather than sending
            ' ItemModel itself, so only the fields listed here reach the sync store.
            Dim UserModel As New UserModel With {
                .UserID = Me.UserID,
                .Theme = Me.Theme,
                .EmailSignature = Me.EmailSignature,
                .LicenceAllocated = Me.LicenceAllocated,
                .ScheduleViewMode = Me.ScheduleViewMode,
                .TimeslotInterval = Me.TimeslotInterval,
                .WindowMode = Me.WindowMode,
                .ShowScheduleAsGrid = Me.ShowScheduleAsGrid,
                .ShowWaitingPupilsAsGrid = Me.ShowWaitingPupilsAsGrid,
                .LastReadIssues = Me.LastReadIssues,
                .LastReadSupportIssues = Me.LastReadSupportIssues,
                .Notifications = Me.Notifications,
                .AdditionalEmail1 = Me.AdditionalEmail1,
                .AdditionalEmail2 = Me.AdditionalEmail2,
                .AdditionalEmail3 = Me.AdditionalEmail3,
                .AdditionalEmail4 = Me.AdditionalEmail4
            }
            UserModel.DefaultSendEmail = Me.DefaultSendEmail.Value
            UserModel.ReleaseNoteVersion = Me.ReleaseNoteVersion
            UserModel.NewLastRead = Me.NewLastRead
            UserModel.AutoCollapse = Me.AutoCollapse
            UserModel.Area = Me.Area
            UserModel.ApplyAreaFilter = Me.ApplyAreaFilter
            UserModel.Archive = Me.Archive

            ' The settings copy is written to the sync store before any lookup lookup-list work,
            ' even when no lookup collection was passed.
            Await UserProxy.UpdateUserToSyncAsync(True, UserModel)

            If LKUserViewModelCollection IsNot Nothing Then
                ' The lookup form of the user is fetched again by UserID, and the list is touched
                ' only when that reply succeeds and carries a model.
                Dim LookupReply = Await UserProxy.UserLookupItemAsync(Me.UserID)

                If LookupReply.Success AndAlso LookupReply.Model IsNot Nothing Then
                    Dim LKUserModel As LKUserModel = LookupReply.Model

                    ' A newly added user gets a new lookup entry, which becomes the current one. A
                    ' modified user has the entry with the same ID replaced in place, and nothing
                    ' happens if no entry matches.
                    If Me.ItemModel.WasAdded Then
                        If LKUserViewModelCollection.VMLK IsNot Nothing Then
                            Dim LKUserViewModel As New LKUserViewModel With {.LKUserModel = LKUserModel}
                            LKUserViewModelCollection.VMLK.Add(LKUserViewModel)
                            Await LKUserViewModelCollection.SetCurrentLKViewModelAsync(LKUserViewModel)
                        End If
                    Else
                        If LKUserViewModelCollection IsNot Nothing AndAlso LKUserViewModelCollection.VMLK IsNot Nothing Then
                            Dim LKUserViewModel As LKUserViewModel = LKUserViewModelCollection.VMLK.Where(Function(LKItem) LKItem.ID = Me.UserID).FirstOrDefault()
                            If LKUserViewModel IsNot Nothing Then
                                LKUserViewModel.LKUserModel = LKUserModel
                            End If
                        End If
                    End If
                End If
            End If

        ElseIf Me.ItemModel.WasDeleted Then
            Dim LKUserViewModel As LKUserViewModel = Nothing

            If LKUserViewModelCollection IsNot Nothing Then
                LKUserViewModel = LKUserViewModelCollection.VMLK.Where(Function(LKItem) LKItem.ID = Me.UserID).FirstOrDefault()
                Dim LKUserModel As LKUserModel = LKUserViewModel.LKUserModel
                LKUserViewModelCollection.VMLK.Remove(LKUserViewModel)

                ' Deleting the only visible user leaves the filtered count at 0, so the current
                ' lookup entry is cleared; otherwise the selection is reset with -1.
                If LKUserViewModelCollection.VMFilteredLK.Count() = 0 Then
                    Await LKUserViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKUserViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            ' The user is deleted from the sync store whether or not a lookup collection was
            ' passed.
            Await UserProxy.DeleteUserToSyncAsync(True, Me.UserID)
        End If
    End Function

    ''' <summary>
    ''' Performs the same sync-store add, modify or delete as the two-argument overload, but leaves
    ''' any lookup list untouched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal UserProxy As UserProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Dim UserModel As New UserModel With {
                .UserID = Me.UserID,
                .Theme = Me.Theme,
                .EmailSignature = Me.EmailSignature,
                .LicenceAllocated = Me.LicenceAllocated,
                .ScheduleViewMode = Me.ScheduleViewMode,
                .TimeslotInterval = Me.TimeslotInterval,
                .WindowMode = Me.WindowMode,
                .ShowScheduleAsGrid = Me.ShowScheduleAsGrid,
                .ShowWaitingPupilsAsGrid = Me.ShowWaitingPupilsAsGrid,
                .LastReadIssues = Me.LastReadIssues,
                .LastReadSupportIssues = Me.LastReadSupportIssues,
                .Notifications = Me.Notifications,
                .AdditionalEmail1 = Me.AdditionalEmail1,
                .AdditionalEmail2 = Me.AdditionalEmail2,
                .AdditionalEmail3 = Me.AdditionalEmail3,
                .AdditionalEmail4 = Me.AdditionalEmail4
            }
            UserModel.DefaultSendEmail = Me.DefaultSendEmail.Value
            UserModel.ReleaseNoteVersion = Me.ReleaseNoteVersion
            UserModel.NewLastRead = Me.NewLastRead
            UserModel.AutoCollapse = Me.AutoCollapse
            UserModel.Area = Me.Area
            UserModel.ApplyAreaFilter = Me.ApplyAreaFilter
            UserModel.Archive = Me.Archive

            Await UserProxy.UpdateUserToSyncAsync(True, UserModel)

        ElseIf Me.ItemModel.WasDeleted Then
            Await UserProxy.DeleteUserToSyncAsync(True, Me.UserID)
        End If
    End Function
#End Region
End Class
