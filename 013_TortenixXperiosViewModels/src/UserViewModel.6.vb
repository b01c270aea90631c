' Loads the area and user-group lookups for a user record card, loads the user's rights the first
' time the rights tab opens, and saves those rights after the record itself is updated.
' LookupsLoaded and UserRightsLoaded are set before any await, so each load starts once per view
' model. After an update, a deleted user's category is removed from its parent contact, and the
' shared current-user model is replaced when the edited user is the signed-in one.
#Region " Imports "

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

#Region " User "

Partial Public Class UserViewModel
    Inherits RecordCardBaseViewModel(Of UserModel)
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

#Region " Methods "

    ''' <summary>
    ''' Loads the area and user group lookups
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' The flag is set before the first await, so a second call made during loading skips to
        ' LoadLookupsCompletedAsync instead of fetching again.
        If Not LookupsLoaded Then
            LookupsLoaded = True

            Dim AreasLoadResult = New AreaProxy(UseMaster, False).AreaLookupAsync("").ConfigureAwait(False)
            Dim AreaReply = Await AreasLoadResult
            Dim AreaList = New List(Of LKAreaViewModel)
            If AreaReply.Success Then
                For Each singleModel In AreaReply.ModelList
                    AreaList.Add(New LKAreaViewModel() With {.LKAreaModel = singleModel})
                Next
                AreaLK = AreaList
            Else
                ' A failed load leaves an empty list rather than Nothing, so bound lists still
                ' have something to enumerate.
                Me.AreaLK = New List(Of LKAreaViewModel)
            End If
            ' Raised after success or failure alike, because AreaLK has been replaced either way.
            Me.RaisePropertyChanged("AvailableAreaLK")
            Me.RaisePropertyChanged("Area_DisplayName")

            Dim UserGroupsLoadResult = New UserGroupProxy(UseMaster, False).UserGroupLookupAsync("").ConfigureAwait(False)
            Dim UserGroupReply = Await UserGroupsLoadResult
            Dim UserGroupList = New List(Of LKUserGroupViewModel)
            If UserGroupReply.Success Then
                For Each singleModel In UserGroupReply.ModelList
                    UserGroupList.Add(New LKUserGroupViewModel() With {.LKUserGroupModel = singleModel})
                Next
                UserGroupLK = UserGroupList
            Else
                Me.UserGroupLK = New List(Of LKUserGroupViewModel)
            End If
            Me.RaisePropertyChanged("AvailableUserGroupLK")
        End If

        ' Runs on every call, including when the lookups were already loaded.
        Await LoadLookupsCompletedAsync()

        Return True

    End Function

    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task

        Select Case NewTabIndex
            Case 1
                ' Rights are fetched only on the first visit to tab 1; the rights list is built
                ' only when that fetch succeeds.
                If Not UserRightsLoaded Then
                    UserRightsLoaded = True

                    Dim RetVal = Await UserRightViewModelCollection.LoadUserRightByUserIDAsync(UserID)

                    If Not RetVal.Success Then
                        DisplayErrorMessage("Load User Rights", RetVal.ErrorContext, True, Nothing)
                    Else
                        Await BuildRightsListAsync()
                    End If
                End If

            Case 3
                ' Reset on every visit to tab 3, so the non-working time list follows the current
                ' academic year.
                NonWorkingTimeViewModelCollection.AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo

        End Select

        ToolbarCoordinator.RefreshToolbarOnce()
        Await Task.CompletedTask

    End Function

    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
        ' Rights are saved first; on failure their reply is returned and the base post-update step
        ' is skipped.
        Dim RetVal = Await UserRightViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)

        If RetVal.Success Then
            UserRightViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)

            RetVal = Await MyBase.AfterUpdateProcessUserCodeAsync()

            Return RetVal
        Else
            Return RetVal
        End If

    End Function

    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        If ItemModel.WasDeleted AndAlso TypeOf RootViewModel Is ContactViewModel Then
            ' Clears this card's bit from the contact's category flags, e.g. 6 And Not 2 gives 4.
            DirectCast(RootViewModel, ContactViewModel).LKContactViewModel.LKContactModel.ContactCategory = DirectCast(RootViewModel, ContactViewModel).LKContactViewModel.ContactCategory And Not CInt(ContactCategory)
        End If

        ' Keeps the console's signed-in user in step when users edit their own record.
        If XperiosViewModel.CurrentUserModel.UserID = ID Then
            XperiosViewModel.CurrentUserModel = ItemModel
            XperiosViewModel.ConsoleViewModel.RefreshCurrentUser()
        End If


        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)

        ' The null-conditional guards a collection that may not exist yet.
        UserRightViewModelCollection?.RaisePropertyChanged("AvailableGroups")
        UserRightViewModelCollection?.RaisePropertyChanged("UserRightMemberDsc")

        Await CheckZendevioStatusAsync()

        Return Await MyBase.AfterGetItemAsync()
    End Function


#End Region
End Class

#End Region
