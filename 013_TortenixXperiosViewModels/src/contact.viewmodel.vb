' Deletes or archives a contact and, when the contact has a linked role, carries the delete on to
' that role's view model. The role-aware path runs only when SelectedTabIndex is 0 and
' ContactCategory is nonzero; other tabs and category 0 do a plain base delete. For a recognised
' category, the base delete runs first. Only if it succeeds and leaves the item deleted or
' archived are the matching role view models loaded with EnsureItemLoadedAsync and then deleted.
' For any other category, the contact is refused with a message until every present role is
' archived, and every path that reaches the base delete raises TabIconColour afterwards.
Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

    Public Overrides Async Function DeleteAsync(RecordCardDsc As String, Optional AskConfirmation As Boolean = True) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' Only index 0 gets the role-aware checks; any other index falls through to the single
        ' base delete at the end.
        If (Me.SelectedTabIndex = 0) Then
            'This is onlyn called from the Contact Form.  
            If (Me.ContactCategory <> 0) Then
                ' This is a bitwise test, not an equality, so any category with the 8 bit set
                ' lands here. For example, 24 (8 + 16) or 520 (8 + 512) is handled by this branch
                ' and never reaches the exact 16 or 512 comparisons below.
                If (Me.ContactCategory And 8) Then
                    'Just a user
                    Dim Reply1 = Await MyBase.DeleteAsync(RecordCardDsc, True)
                    ' The cascade is skipped when the base delete fails, and also when it succeeds
                    ' but leaves the item neither deleted nor archived.
                    If (Reply1.Success) Then
                        If (Me.ItemModel.IsDeleted OrElse Me.Archive) Then
                            ' The school reply replaces Reply1, so if a debtor is deleted next,
                            ' the caller sees only the debtor's reply.
                            If (Me.SchoolViewModel.Archive = False) Then Reply1 = Await Me.SchoolViewModel.DeleteAsync(RecordCardDsc, False)
                            If (Me.DebtorViewModel IsNot Nothing) Then
                                If (Me.DebtorViewModel.Archive = False) Then
                                    ' The load reply in Reply2 is never inspected; the delete
                                    ' proceeds regardless of what the load returned.
                                    Dim Reply2 = Await Me.DebtorViewModel.EnsureItemLoadedAsync
                                    Reply1 = Await Me.DebtorViewModel.DeleteAsync(RecordCardDsc, False)
                                End If
                            End If
                        End If
                    End If

                    ' This is raised whether or not the delete succeeded, so the tab icon is
                    ' re-read after every attempt.
                    Me.RaisePropertyChanged("TabIconColour")
                    ' This is the reply of the last delete performed: the base delete if nothing
                    ' cascaded, otherwise the final role delete.
                    Return Reply1

                ElseIf (Me.ContactCategory = 16) Then
                    ' Matches exactly 16, so 18 (16 + 2) goes to the final Else. The base delete
                    ' runs first, and only on success does the cascade reach the centre role.
                    Dim Reply1 = Await MyBase.DeleteAsync(RecordCardDsc, True)
                    If (Reply1.Success) Then
                        If (Me.ItemModel.IsDeleted OrElse Me.Archive) Then
                            If (Me.CentreViewModel.Archive = False) Then
                                Dim Reply2 = Await Me.CentreViewModel.EnsureItemLoadedAsync
                                Reply1 = Await Me.CentreViewModel.DeleteAsync(RecordCardDsc, False)
                            End If
                        End If
                    End If

                    Me.RaisePropertyChanged("TabIconColour")
                    Return Reply1

                ElseIf (Me.ContactCategory = 32) Then
                    ' Matches exactly 32, with the same pattern as the 16 branch, cascading to the
                    ' teacher role instead.
                    Dim Reply1 = Await MyBase.DeleteAsync(RecordCardDsc, True)
                    If (Reply1.Success) Then
                        If (Me.ItemModel.IsDeleted OrElse Me.Archive) Then
                            If (Me.TeacherViewModel.Archive = False) Then
                                Dim Reply2 = Await Me.TeacherViewModel.EnsureItemLoadedAsync
                                Reply1 = Await Me.TeacherViewModel.DeleteAsync(RecordCardDsc, False)
                            End If
                        End If
                    End If

                    Me.RaisePropertyChanged("TabIconColour")
                    Return Reply1

                ElseIf (Me.ContactCategory = 1) Then
                    ' Matches exactly 1, cascading to the user role once the contact itself is
                    ' deleted or archived.
                    Dim Reply1 = Await MyBase.DeleteAsync(RecordCardDsc, True)
                    If (Reply1.Success) Then
                        If (Me.ItemModel.IsDeleted OrElse Me.Archive) Then
                            If (Me.UserViewModel.Archive = False) Then
                                Dim Reply2 = Await Me.UserViewModel.EnsureItemLoadedAsync
                                Reply1 = Await Me.UserViewModel.DeleteAsync(RecordCardDsc, False)
                            End If
                        End If
                    End If

                    Me.RaisePropertyChanged("TabIconColour")
                    Return Reply1

                ElseIf (Me.ContactCategory = 512) _
                        OrElse (Me.ContactCategory = 514) Then

                    'Just a marketing person - or (School Booker AND marketing)
                    Dim Reply1 = Await MyBase.DeleteAsync(RecordCardDsc, True)
                    ' Reached only for exactly 512 or 514. A value such as 513 goes to the final
                    ' Else, while 520 was already taken by the bitwise 8 test.
                    If (Reply1.Success) Then
                        If (Me.ItemModel.IsDeleted OrElse Me.Archive) Then
                            If (Me.PupilViewModel.Archive = False) Then
                                Dim Reply2 = Await Me.PupilViewModel.EnsureItemLoadedAsync
                                Reply1 = Await Me.PupilViewModel.DeleteAsync(RecordCardDsc, False)
                            End If
                            ' The pupil is handled first and the debtor second. When both are
                            ' deleted, Reply1 ends up holding the debtor's reply.
                            If (Me.DebtorViewModel IsNot Nothing) Then
                                If (Me.DebtorViewModel.Archive = False) Then
                                    Dim Reply2 = Await Me.DebtorViewModel.EnsureItemLoadedAsync
                                    Reply1 = Await Me.DebtorViewModel.DeleteAsync(RecordCardDsc, False)
                                End If
                            End If
                        End If
                    End If

                    Me.RaisePropertyChanged("TabIconColour")
                    Return Reply1

                ElseIf (Me.ContactCategory = 64) _
                        OrElse (Me.ContactCategory = 64 + 2) Then

                    'Just a booker or just a debtor
                    Dim Reply1 = Await MyBase.DeleteAsync(RecordCardDsc, True)
                    ' Reached only for exactly 64 or 66; 65 or 80 fall to the final Else.
                    If (Reply1.Success) Then
                        If (Me.ItemModel.IsDeleted OrElse Me.Archive) Then
                            If (Me.BookerViewModel.Archive = False) Then
                                Dim Reply2 = Await Me.BookerViewModel.EnsureItemLoadedAsync
                                Reply1 = Await Me.BookerViewModel.DeleteAsync(RecordCardDsc, False)
                            End If
                            ' In this branch the debtor is deleted whenever it is present, without
                            ' first reading its Archive flag.
                            If (Me.DebtorViewModel IsNot Nothing) Then
                                Dim Reply2 = Await Me.DebtorViewModel.EnsureItemLoadedAsync
                                Reply1 = Await Me.DebtorViewModel.DeleteAsync(RecordCardDsc, False)
                            End If
                        End If
                    End If

                    Me.RaisePropertyChanged("TabIconColour")
                    Return Reply1

                ElseIf (Me.ContactCategory = 16384) Then
                    ' Matches exactly 16384 and cascades to the repairer role in the same way as
                    ' the other single-role branches.
                    Dim Reply1 = Await MyBase.DeleteAsync(RecordCardDsc, True)
                    If (Reply1.Success) Then
                        If (Me.ItemModel.IsDeleted OrElse Me.Archive) Then
                            If (Me.RepairerViewModel.Archive = False) Then
                                Dim Reply2 = Await Me.RepairerViewModel.EnsureItemLoadedAsync
                                Reply1 = Await Me.RepairerViewModel.DeleteAsync(RecordCardDsc, False)
                            End If
                        End If
                    End If

                    Me.RaisePropertyChanged("TabIconColour")
                    Return Reply1

                Else
                    'Check if associations need deleting / archiving first
                    Dim CanDelete As Boolean = True
                    ' Each role is loaded before its Archive flag is read. CanDelete stays True only
                    ' when every role that exists is archived.
                    If (Me.UserViewModel IsNot Nothing) Then
                        ' AndAlso short-circuits only the Archive read, so every present role is
                        ' still loaded even after CanDelete has become False. For example, if the
                        ' user role is not archived, the booker, debtor and the rest are loaded
                        ' anyway.
                        Dim Reply2 = Await Me.UserViewModel.EnsureItemLoadedAsync
                        CanDelete = CanDelete AndAlso Me.UserViewModel.Archive
                    End If
                    If (Me.BookerViewModel IsNot Nothing) Then
                        Dim Reply2 = Await Me.BookerViewModel.EnsureItemLoadedAsync
                        CanDelete = CanDelete AndAlso Me.BookerViewModel.Archive
                    End If
                    If (Me.DebtorViewModel IsNot Nothing) Then
                        Dim Reply2 = Await Me.DebtorViewModel.EnsureItemLoadedAsync
                        CanDelete = CanDelete AndAlso Me.DebtorViewModel.Archive
                    End If
                    If (Me.PupilViewModel IsNot Nothing) Then
                        Dim Reply2 = Await Me.PupilViewModel.EnsureItemLoadedAsync
                        CanDelete = CanDelete AndAlso Me.PupilViewModel.Archive
                    End If
                    If (Me.TeacherViewModel IsNot Nothing) Then
                        Dim Reply2 = Await Me.TeacherViewModel.EnsureItemLoadedAsync
                        CanDelete = CanDelete AndAlso Me.TeacherViewModel.Archive
                    End If
                    If (Me.RepairerViewModel IsNot Nothing) Then
                        Dim Reply2 = Await Me.RepairerViewModel.EnsureItemLoadedAsync
                        CanDelete = CanDelete AndAlso Me.RepairerViewModel.Archive
                    End If
                    If (Me.CustomerViewModel IsNot Nothing) Then
                        Dim Reply2 = Await Me.CustomerViewModel.EnsureItemLoadedAsync
                        CanDelete = CanDelete AndAlso Me.CustomerViewModel.Archive
                    End If
                    If (Me.SchoolViewModel IsNot Nothing) Then
                        Dim Reply2 = Await Me.SchoolViewModel.EnsureItemLoadedAsync
                        CanDelete = CanDelete AndAlso Me.SchoolViewModel.Archive
                    End If
                    If (Me.CentreViewModel IsNot Nothing) Then
                        Dim Reply2 = Await Me.CentreViewModel.EnsureItemLoadedAsync
                        CanDelete = CanDelete AndAlso Me.CentreViewModel.Archive
                    End If

                    ' On this path the base delete is never called and TabIconColour is not
                    ' raised, so the contact and its tab stay unchanged.
                    If (CanDelete = False) Then
                        ' Individual selects between the person wording and the organisation
                        ' wording; both give the same instruction to clear each role tab first.
                        If (Me.Individual) Then
                            BaseViewModel.DisplayMessage("Delete Contact", "This Person has types associated such as a User, Teacher, Pupil, Debtor etc.  Please delete or archive the associated type before removing or archiving the person.  You do this by selecting the Tab and then clicking on the delete icon")
                        Else
                            BaseViewModel.DisplayMessage("Delete Contact", "This Organisation has types associated such as a School, Debtor etc.  Please delete or archive the associated type before removing or archiving the organisation.  You do this by selecting the Tab and then clicking on the delete icon")
                        End If
                        ' The caller gets a new reply whose only field set here is
                        ' ResultInformation = 2, instead of a reply from the server.
                        Return New Xperios.Core.ServerReplyContext With {
                            .ResultInformation = 2
                        }
                    Else
                        'Is OK to delete
                        Dim Reply1 = Await MyBase.DeleteAsync(RecordCardDsc, True)
                        ' This delete runs only after all present roles were found archived, and
                        ' no role is cascaded from here.
                        Me.RaisePropertyChanged("TabIconColour")
                        Return Reply1
                    End If
                End If


            Else
                'Contact is a Contact TYPE
                Dim Reply = Await MyBase.DeleteAsync(RecordCardDsc, True)
                ' For category 0 there are no role checks and no cascade; the base delete result
                ' is returned as is.
                Me.RaisePropertyChanged("TabIconColour")
                Return Reply
            End If

        Else
            'This is called from any other form (not the contact form).
            Dim Reply = Await MyBase.DeleteAsync(RecordCardDsc, True)
            ' The delete from other forms applies no category or role logic, but still refreshes
            ' the tab icon.
            Me.RaisePropertyChanged("TabIconColour")
            Return Reply
        End If

    End Function

End Class
