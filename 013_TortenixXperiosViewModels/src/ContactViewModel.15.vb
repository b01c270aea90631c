' Runs the follow-up saves once a contact record has been written. It saves the contact's own
' child lists first, then each loaded type card in a fixed order, and stops at the first failed
' reply, which becomes the result. It then refreshes the shared current-user model when this
' contact is that user, saves the contact associations and sends portal invitations for the
' changed ones. Finally it merges matching contacts and reloads the item, then syncs user data.
' SaveChildVMListAsync supplies the first step, and the shared state comes from XperiosViewModel's
' current user, current customer and console.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' The child lists are saved before any card, so a failure here leaves every card unsaved.
        Dim rslt As ServerReplyContext = Await Me.SaveChildVMListAsync()
        If Not rslt.Success Then Return rslt
        ' A card is saved only when its view model exists and has a loaded ItemModel. The cards
        ' run in the order user, booker, debtor, pupil, teacher, repairer, customer, school,
        ' centre, and the first failure returns at once. For example, a failed debtor save means
        ' the pupil card and all later cards are not saved.
        If Me.UserViewModel IsNot Nothing AndAlso Me.UserViewModel.ItemModel IsNot Nothing Then
            rslt = Await Me.UserViewModel.SaveDataAsync()
            If Not rslt.Success Then Return rslt
            ' An invitation goes out only after the user card saved successfully, and only if it
            ' asks for one and at least one of Email or WorkEmail is non-empty.
            If Me.UserViewModel.InviteEmailRequired AndAlso (Me.Email <> "" Or Me.WorkEmail <> "") Then
                Await Me.UserViewModel.SendUserInviteEmailAsync()
            End If
            Await Me.UserViewModel.CheckZendevioStatusAsync()
        End If
        If Me.BookerViewModel IsNot Nothing AndAlso Me.BookerViewModel.ItemModel IsNot Nothing Then
            rslt = Await Me.BookerViewModel.SaveDataAsync()
            If Not rslt.Success Then Return rslt
        End If
        If Me.DebtorViewModel IsNot Nothing AndAlso Me.DebtorViewModel.ItemModel IsNot Nothing Then
            rslt = Await Me.DebtorViewModel.SaveDataAsync()
            If Not rslt.Success Then Return rslt
        End If

        If Me.PupilViewModel IsNot Nothing AndAlso Me.PupilViewModel.ItemModel IsNot Nothing Then
            rslt = Await Me.PupilViewModel.SaveDataAsync()
            If Not rslt.Success Then Return rslt
        End If

        If Me.TeacherViewModel IsNot Nothing AndAlso Me.TeacherViewModel.ItemModel IsNot Nothing Then
            rslt = Await Me.TeacherViewModel.SaveDataAsync()
            If Not rslt.Success Then Return rslt

        End If
        If Me.RepairerViewModel IsNot Nothing AndAlso Me.RepairerViewModel.ItemModel IsNot Nothing Then
            rslt = Await Me.RepairerViewModel.SaveDataAsync()
            If Not rslt.Success Then Return rslt
        End If

        If Me.CustomerViewModel IsNot Nothing AndAlso Me.CustomerViewModel.ItemModel IsNot Nothing Then
            rslt = Await Me.CustomerViewModel.SaveDataAsync()
            If Not rslt.Success Then Return rslt
        End If

        If Me.SchoolViewModel IsNot Nothing AndAlso Me.SchoolViewModel.ItemModel IsNot Nothing Then
            rslt = Await Me.SchoolViewModel.SaveDataAsync()
            If Not rslt.Success Then Return rslt
        End If
        If Me.CentreViewModel IsNot Nothing AndAlso Me.CentreViewModel.ItemModel IsNot Nothing Then
            rslt = Await Me.CentreViewModel.SaveDataAsync()
            If Not rslt.Success Then Return rslt
        End If

        ' When this contact's ID matches the shared current user, that user's model is fetched
        ' again, given the email signature from this contact's user card, and the console is
        ' refreshed.
        If Me.ID = XperiosViewModel.CurrentUserModel.UserID Then
            Dim usrrslt As ServerModelListReplyContext(Of UserModel) = Await New UserProxy().GetUserModelListByUserIDAsync(Me.ID, 1)
            If usrrslt.Success AndAlso usrrslt.ModelList.Count > 0 Then
                XperiosViewModel.CurrentUserModel = usrrslt.ModelList(0)
                XperiosViewModel.CurrentUserModel.EmailSignature = Me.UserViewModel.EmailSignature
                XperiosViewModel.ConsoleViewModel.RefreshCurrentUser()
            Else
                Return rslt
            End If
        End If

        If Me.ContactAssociationViewModelCollection IsNot Nothing Then
            Dim accessrslt As New ServerReplyContext
            ' Primary contacts are resolved only when the collection is of the Child association
            ' type, and only for rows that are Added or Modified. Each resolution runs while the
            ' previous reply succeeded, and the first failure ends the loop.
            If Me.ContactAssociationViewModelCollection.ContactAssociationType = ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Child Then
                For Each itm In Me.ContactAssociationViewModelCollection.VmFilteredList.Where(Function(x) x.IsPrimaryContact AndAlso (x.ObjectState = ObjectStateEnum.Added OrElse x.ObjectState = ObjectStateEnum.Modified))
                    If accessrslt.Success Then
                        accessrslt = Await Me.ContactAssociationViewModelCollection.ResolvePrimaryContactAsync(itm.ChildContactID, itm.ContactID)
                    Else
                        Exit For
                    End If
                Next
            End If

            If accessrslt.Success = False Then Return accessrslt
            ' The association list is saved only after primary contacts are resolved, so a
            ' resolution failure leaves the list unsaved.
            accessrslt = Await Me.ContactAssociationViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateLoadedObjectLists)
            If accessrslt.Success = False Then Return accessrslt.ToServerReplyContext

            For Each viewItm As ContactAssociationViewModel In Me.ContactAssociationViewModelCollection.VmFilteredList
                ' The child contact lookup is loaded first because the Zendevio contact ID
                ' below comes from it.
                Await viewItm.EnsureChildContactID_ContactLKLoadedAsync
                ' Only rows whose model was added or modified in this save are considered for an
                ' invitation.
                If viewItm.ItemModel IsNot Nothing AndAlso viewItm.ItemModel.WasAddedOrModified Then
                    ' An invitation needs both portal access and a non-empty email on the
                    ' association row.
                    If viewItm.PortalAccess AndAlso viewItm.Email <> "" Then
                        Dim SendEmailCheck As Boolean = True
                        ' No invitation is sent when the current customer already has a
                        ' customer association for the child contact's Zendevio ID. A failed
                        ' lookup returns at once and skips the merge and the sync.
                        If viewItm.ChildContactID_ZendevioContactID IsNot Nothing Then
                            Using usrdat As New CustomerAssociationProxy(True, False)
                                ' The lookup is scoped to the current customer, so an existing
                                ' association under another customer does not stop the invitation.
                                Dim usrrslt As ServerModelListReplyContext(Of CustomerAssociationModel) = Await usrdat.GetCustomerAssociationModelListByCustomerIDZendevioIDAsync(XperiosViewModel.CurrentCustomerModel.CustomerID, viewItm.ChildContactID_ZendevioContactID.Value)
                                If usrrslt.Success Then
                                    If usrrslt.ModelList.Count > 0 Then
                                        SendEmailCheck = False
                                    End If
                                Else
                                    Return usrrslt.ToServerReplyContext
                                End If
                            End Using
                        End If
                        If SendEmailCheck Then
                            Await Me.ZendevioAccessViewModel.SendOrgInviteAsync(Me.ContactName, viewItm)
                        End If
                    End If
                End If
            Next

        End If

        If Me.ItemModel.WasAddedOrModified Then
            ' The previous object state is captured before Modified is cleared and the merge runs,
            ' so it can be put back after the reload.
            Dim prvObjState As ObjectStateEnum = Me.ItemModel.PreviousObjectState
            Me.Modified = False
            ' The merge returns the IDs of the contacts it matched. Only a non-empty list triggers
            ' the lookup clean-up and the reload, and a failed merge becomes the result without a
            ' reload.
            Dim mergerslt As ServerObjectListReplyContext(Of Guid) = Await New ContactProxy().MergeMatchingContactsAsync(Me.ContactID)
            If mergerslt.Success = False Then
                rslt = mergerslt.ToServerReplyContext
            ElseIf mergerslt.ObjectList.Count > 0 Then

                Dim clklvm As LKContactViewModelCollection = Nothing
                If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKContactViewModelCollection Then clklvm = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKContactViewModelCollection)
                If clklvm IsNot Nothing Then
                    For Each objid As Guid In mergerslt.ObjectList
                        ' Rows whose ID matches an ID returned by the merge are
                        ' removed from the displayed contact lookup list. This is done only
                        ' when that list is a contact lookup collection.
                        Dim clk As LKContactViewModel = clklvm.VMLK.Where(Function(x) x.ID = objid).FirstOrDefault
                        If clk IsNot Nothing Then clklvm.VMLK.Remove(clk)
                    Next
                End If

                ' The item is reloaded with the same dependants mask it was loaded with. On
                ' success, the captured state is written back so the reloaded item still reports
                ' how the contact was changed before the merge.
                rslt = Await Me.GetItemAsync(Me.IncludeDependantsMask)
                If rslt.Success Then
                    Me.ItemModel.PreviousObjectState = prvObjState
                End If
            End If
        End If

        ' The sync runs only when the current customer's number is above 110000 and the contact
        ' has a user card. Its reply does not affect the returned result.
        If XperiosViewModel.CurrentCustomerModel.CustomerNo > 110000 AndAlso Me.UserViewModel IsNot Nothing Then
            Using prx As New ContactProxy(True, False)
                Dim syncrslt As ServerReplyContext = Await prx.SyncUserDataWithMasterDatabase(Me.ItemModel)
            End Using
        End If
        ' The reply returned is the last one assigned. For example, if the merge fails after every
        ' card saved, the merge failure is returned, and the sync above still runs.
        Return rslt
    End Function

    ''' <summary>
    ''' Saves the contact's own child lists whose rows hang on the contact alone (its contact
    ''' activities and its non-working times), once the contact's row is written and before its
    ''' type cards are saved; the first failed save is the reply. The lists tied to activities and
    ''' the ledger keep their order in AfterUpdateProcessUserCodeAsync.
    ''' </summary>
    Private Async Function SaveChildVMListAsync() As Task(Of ServerReplyContext)
        ' With both collections Nothing, this freshly created reply is what gets returned.
        Dim rslt As New ServerReplyContext
        If Me.ContactActivityViewModelCollection IsNot Nothing Then
            ' Contact activities are saved before non-working times, and a failure here returns
            ' without saving non-working times.
            rslt = Await Me.ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.All)
            If Not rslt.Success Then Return rslt
        End If
        If Me.NonWorkingTimeViewModelCollection IsNot Nothing Then
            ' The non-working-time save gives the final reply, whether it succeeded or failed.
            rslt = Await Me.NonWorkingTimeViewModelCollection.UpdateListAsync(ObjectStateActionEnum.All)
        End If
        Return rslt
    End Function

End Class
