' Loads the data behind a contact screen: customer details, the schedule and activity dependants,
' the journal and association lookups on sub-tab changes, and new contact type records. Methods
' that touch the toolbar hold a coordinator scope for their whole body and request a toolbar
' refresh at the end. Each dependant loader uses a flag so its collections load once. Contact
' categories build up as bit flags, and these flags pick the schedule owner type.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

    Private Async Function LoadCustomerAsync() As Task
        Using Me.ToolbarCoordinator.BeginScope
            Dim c As ServerReplyContext = Await Me.CustomerViewModel.InitialiseDataloadAsync()
            Me.CustomerViewModel.LKViewModel = New LKCustomerViewModel
            Me.CustomerViewModel.ID = Me.ContactID
            ' The lookup item for this contact is loaded before the customer record is fetched.
            Await Me.CustomerViewModel.LKCustomerViewModel.EnsureItemLoadedAsync(Me.ContactID)
            c = Await Me.CustomerViewModel.GetItemAsync(-1)
            If Not c.Success Then
                ' On failure the Using still disposes the scope, but the back-link and the toolbar
                ' refresh are skipped.
                BaseViewModel.DisplayErrorMessage("Get Customer Details", c.ErrorContext, True, Nothing)
                Exit Function
            End If
            Me.CustomerViewModel.ContactViewModel = Me
            ' An empty property name is the INotifyPropertyChanged signal that all properties
            ' changed.
            Me.CustomerViewModel.RaisePropertyChanged("")
            Me.ToolbarCoordinator.RequestToolbarRefresh()
        End Using
    End Function

    Private Async Function LoadScheduleDependantsAsync() As Task
        If Me.LoadScheduleDependants = True Then Exit Function
        Dim c As ServerReplyContext
        'Begin Load of dependent viewmodels

        c = Await Me.ActivityPlanViewModelCollection.InitialiseDataloadAsync
        c = Await Me.DiaryViewModelCollection.InitialiseDataloadAsync

        ' The flag is set only after both awaits finish, so if one throws, the next call retries
        ' both. The replies are not checked.
        Me.LoadScheduleDependants = True
    End Function

    Private Async Function LoadActivityDependantsAsync() As Task
        If Me.LoadActivityDependants = True Then Exit Function
        Dim c As ServerReplyContext
        'Begin Load of dependent viewmodels
        c = Await Me.ContactLedgerViewModelCollection.InitialiseDataloadAsync()
        c = Await Me.PupilActivityViewModelCollection.InitialiseDataloadAsync()
        Me.LoadActivityDependants = True
    End Function

    Private Async Function SubTabIndexChangedAsync(SubTabIndex As SubTabIndexEnum) As Task
        Using Me.ToolbarCoordinator.BeginScope
            Select Case SubTabIndex
                Case Is = ContactViewModel.SubTabIndexEnum.Journal
                    Me.Contact_ActivityJournalViewModelCollection.ViewIsActive = True
                    ' The journal loads only while ActivityJournalLoaded is False, but the
                    ' collection is marked active on every visit.
                    If Not Me.ActivityJournalLoaded Then
                        Me.RaisePropertyChanged("Contact_ActivityJournalViewModelCollection")
                        Await Me.ProcessLoadJournalAsync(Me.ID)
                    End If
                Case Else
                    ' Any other tab marks the journal view inactive.
                    Me.Contact_ActivityJournalViewModelCollection.ViewIsActive = False
            End Select

            ' As shown here, the association lookups are requested each time that tab is selected.
            If SubTabIndex = SubTabIndexEnum.Associations Then Await Me.LoadContactAssociationLookupsAsync()

            Me.ToolbarCoordinator.RequestToolbarRefresh()
        End Using
    End Function

    Private Async Function CreateNewContactTypeAsync(ContactTypeViewModel As IRecordCardBaseViewModel) As Task
        Using Me.ToolbarCoordinator.BeginScope
            Dim c As Boolean = Await ContactTypeViewModel.AddAsync
            ContactTypeViewModel.SetRecordID(Me.ContactID)
            ContactTypeViewModel.ID = Me.ID
            ContactTypeViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
            ' The new type's category is ORed in. The bits are then tested in the order 8, 16, 32
            ' and the first match wins, so 24 (8 or 16) gives Guardian. With none of them set, the
            ' owner type is left unchanged.
            Me.ContactCategory = Me.ContactCategory Or DirectCast(ContactTypeViewModel, IContactTypeViewModel).ContactCategory
            'Update Schedule Owner Type
            If Me.ContactCategory And 8 Then
                Me.ActivityPlanViewModelCollection.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Guardian
            ElseIf Me.ContactCategory And 16 Then
                Me.ActivityPlanViewModelCollection.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Pupil
            ElseIf Me.ContactCategory And 32 Then
                Me.ActivityPlanViewModelCollection.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.User
            End If
            Me.RaisePropertyChanged(NameOf(Me.TabVisible))
            Me.RaisePropertyChanged(NameOf(Me.ContactTypesDsc))
            Me.RaisePropertyChanged(NameOf(Me.Individual_Visible))
            ' Only the added type's category is passed, not the merged value.
            Me.RaiseVisibilityPropertyChanged(DirectCast(ContactTypeViewModel, IContactTypeViewModel).ContactCategory)
            Me.ToolbarCoordinator.RequestToolbarRefresh()
        End Using
    End Function

End Class
