Imports Tortenix.Core
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class ContactViewModel
    Inherits RecordCardBaseViewModel(Of ContactModel)

#Region " Events "

    ''' <summary>
    ''' Called after the base UpdateUserCode completes.
    ''' </summary>
    Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)

        'Call the ServerReplyContext code anyway, so that we see the result in UI
        Dim ServerReplyContext = Await MyBase.AfterUpdateUserCode()

        If Me.UserViewModel IsNot Nothing Then

            If Me.UserViewModel.Modified Then
                'Always save the UserMOdel before the ContactModel
                Dim UserSaveResult = Await Me.UserViewModel.Save()
                If Not UserSaveResult.Success Then
                    Return UserSaveResult
                End If

                ' An invite needs either email address. It is only sent after a successful save in
                ' this pass.
                If Me.UserViewModel.InviteEmailRequired AndAlso (Me.Email <> "" Or Me.WorkEmail <> "") Then
                    'Invite the user via email
                    Await Me.UserViewModel.SendUserInviteEmail()
                End If
            End If

            'Check the status of the users zendevio accounts
            Await Me.UserViewModel.CheckZendevioStatus()

        End If

        If Me.BookerViewModel IsNot Nothing AndAlso Me.BookerViewModel.Modified Then
            'Save the BookerModel object
            Await Me.BookerViewModel.Save()
        End If

        If Me.DebtorViewModel IsNot Nothing AndAlso Me.DebtorViewModel.Modified Then
            'Save the DebtorModel object
            Await Me.DebtorViewModel.Save()
        End If

        'Now save any sub models....
        If Me.PupilViewModel IsNot Nothing AndAlso Me.PupilViewModel.Modified Then
            'Save the PupilModel object
            Await Me.PupilViewModel.Save()
        End If

        If Me.TeacherViewModel IsNot Nothing AndAlso Me.TeacherViewModel.Modified Then
            'Save the TeacherModel object
            Await Me.TeacherViewModel.Save()
        End If

        If Me.RepairerViewModel IsNot Nothing AndAlso Me.RepairerViewModel.Modified Then
            'Save the RepairerModel object
            Await Me.RepairerViewModel.Save()
        End If

        If Me.SchoolViewModel IsNot Nothing AndAlso Me.SchoolViewModel.Modified Then
            'Save the SchoolModel object
            Await Me.SchoolViewModel.Save()
        End If

        If Me.CentreViewModel IsNot Nothing AndAlso Me.CentreViewModel.Modified Then
            'Save the CentreModel object
            Await Me.CentreViewModel.Save()
        End If

        ' Merging and reloading only happen when this contact was added or modified. Modified is
        ' cleared first, so the reload does not leave the card flagged as changed.
        If ItemModel.WasAddedOrModified() Then
            'Remember the previous object state
            Dim OldObjectState = ItemModel.PreviousObjectState

            'Clear the modified flag
            Me.Modified = False

            Dim ContactProxy As New ContactProxy
            'Check to see if we need to merge with other matching contacts by contact name
            Dim MergeResult = Await ContactProxy.MergeMatchingContactsAsync(Me.ContactID, False)
            If Not MergeResult.Success Then
                ' A failed merge replaces the base reply, so the caller sees the merge error. The
                ' role records saved above stay saved.
                ServerReplyContext = MergeResult.ToServerReplyContext
            Else
                ' ObjectList holds the IDs of contacts merged into this one. An empty list means
                ' there is nothing to prune and no reload.
                If MergeResult.ObjectList.Count > 0 Then
                    'Update the UI to remove the contacts that were merged and deleted
                    Dim ContactViewModelCollection As LKContactViewModelCollection = Nothing
                    ' The console list is only pruned when it is showing contacts. Any other list
                    ' is left alone.
                    If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKContactViewModelCollection Then
                        ContactViewModelCollection = DirectCast(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKContactViewModelCollection)
                    End If
                    If ContactViewModelCollection IsNot Nothing Then
                        For Each MergedContactID As Guid In MergeResult.ObjectList
                            Dim LKContactViewModel = (From x In ContactViewModelCollection.vmLK Where x.ID = MergedContactID).FirstOrDefault
                            If LKContactViewModel IsNot Nothing Then
                                ContactViewModelCollection.vmLK.Remove(LKContactViewModel)
                            End If
                        Next
                    End If
                    'Reload the item
                    ServerReplyContext = Await Me.GetItem(Me.IncludeDependantsMask)
                    ' The reload may reset PreviousObjectState. It is restored only on success, so
                    ' later steps still see whether the contact was added or modified.
                    If ServerReplyContext.Success Then
                        'Restore the previous object state
                        ItemModel.PreviousObjectState = OldObjectState
                    End If
                End If
            End If

        End If

        ' The contact ID is compared with the user ID, so the current user is reloaded only when
        ' editing their own contact.
        If Me.ID = EnsembleViewModel.CurrentUser.UserID Then
            'We need to ensure the current user reflcts changes to the contact
            Dim UserProxy As New UserProxy
            Dim ServerModelListReplyContext = Await UserProxy.GetUserByUserIDAsync(Me.ID, 1, False)
            If ServerModelListReplyContext.Success Then
                ' Success is taken to mean at least one user came back for the single ID
                ' requested.
                EnsembleViewModel.CurrentUser = ServerModelListReplyContext.ModelList(0)
                EnsembleViewModel.ConsoleViewModel.RefreshCurrentUser()
            End If
        End If

        If Me.ContactAssociationViewModelCollection IsNot Nothing Then
            ' A primary contact is set before the associations are saved.
            Me.ContactAssociationViewModelCollection.EnsurePrimaryContactSet()
            Dim UpdateResult = Await Me.ContactAssociationViewModelCollection.UpdateListAsync
            ' An association failure returns at once and replaces any merge or reload reply.
            If Not UpdateResult.Success Then
                Return UpdateResult.ToServerReplyContext
            End If
        End If

        Return ServerReplyContext

    End Function

    ''' <summary>
    ''' Called in the Product "GetItem" method.
    ''' </summary>
    Public Overrides Async Sub AfterGetItem()

        MyBase.AfterGetItem()

        'Ensure we set the correct TabIndex for display (if set to the Details tab (0))
        If Me.SelectedTabIndex > 0 Then

            ' Tab 0 is Details, which is already loaded, so only other tabs fetch their own data.
            Dim vm = Me.CurrentTabViewModel

            Await vm.GetItemAsync(0)

        End If

        If Me.Individual Then
            'If this is an individual, get the zendevio details
            Await Me.GetZendevioDetails()
        End If


        'If this is a student (or pupil) we need to get the name of the associated school.....
        If (Me.ContactCategory And 512) > 0 Then

            If Me.ExpandView Then
                ' This only loads when the pupil model is still empty, so later loads of an
                ' expanded card do not refetch.
                If Me.PupilViewModel.ItemModel Is Nothing Then
                    'Call the pupil view model getitem
                    Await Me.PupilViewModel.GetItem(-1)
                    Me.PupilViewModel.ContactViewModel = Me
                    Me.PupilViewModel.ExpandView = True
                End If
            End If

        End If

        'If this is a debtor, we need to get the debtor details...
        If (Me.ContactCategory And 2) > 0 Then

            If Me.ExpandView Then
                ' This only loads when the debtor model is still empty, so later loads of an
                ' expanded card do not refetch.
                If Me.DebtorViewModel.ItemModel Is Nothing Then
                    'Call the debtor view model getitem
                    Await Me.DebtorViewModel.GetItem(-1)
                    Me.DebtorViewModel.ContactViewModel = Me
                    Me.DebtorViewModel.ExpandView = True
                End If
            End If

        End If

    End Sub

#End Region

End Class
