' Routes each command raised on the contact screen to the code that should handle it. The command
' goes first to the base class, then to the communication handler, then to this class's own cases.
' Those cases split by selected tab: the main tab (0) turns the contact into a user, debtor,
' pupil, teacher, school, centre or repairer and manages contact associations. Tabs 9 and 10
' delegate to their own view models, and every other tab acts on the view model returned by
' CurrentTabViewModel. Each path returns a CommandReplyContext, and a handled command is returned
' as soon as it is known to be processed. SelectedLKAction is the callback the association lookup
' calls when the user picks a contact.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums

Partial Public Class ContactViewModel
  Implements IActivityServiceViewModel

  ''' <summary>
  '''   <para>Processes the command asynchronous.</para>
  ''' </summary>
  ''' <param name="Param">The parameter.</param>
  ''' <returns>An awaitable <see cref="CommandReplyContext" /></returns>
  Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
    ' The current tab's view model is taken once, before any await, so every branch below works on
    ' the tab that was selected when the command arrived.
    Dim VMModel = CurrentTabViewModel()
    Dim mReply As CommandReplyContext
    ' Restore and delete on a tab other than the main one skip the base handler, because they must
    ' act on that tab's record rather than on the whole contact. Every other command, and restore
    ' or delete on tab 0, is offered to the base class first.
    If Not ((CStr(Param) = "RestoreRecord" OrElse CStr(Param) = "DeleteRecord") AndAlso SelectedTabIndex <> 0) Then
      mReply = Await MyBase.ProcessCommandAsync(Param)
      If mReply.CommandProcessed Then
        ' A base-handled restore changes the archive state, so the tab icon colour binding is
        ' refreshed.
        If CStr(Param) = "RestoreRecord" Then
          RaisePropertyChanged(NameOf(TabIconColour))
        End If
        Return mReply
      End If
    End If
    ' Commands the base left unprocessed are offered to the communication handler before this
    ' class's own cases. When none of the later branches reassigns mReply, this unprocessed reply
    ' is what they test.
    mReply = Await ProcessCommunicationCommandAsync(CStr(Param))
    If mReply.CommandProcessed Then
      Return mReply
    End If
    Select Case CStr(Param)
      Case "SplitPupil"
        ' Splitting works on the stored record, so unsaved edits must be saved first. The command
        ' is still reported as processed so that no other handler acts on it.
        If Modified Then
          DisplayMessage("Split Pupil and Debtor", "Please save any modifications before taking this option")
          Return New CommandReplyContext(True)
        End If
        Dim DebtorID = Guid.Empty
        Using mProxy As New PupilProxy
          Dim mreply1 = Await mProxy.SplitIntoDebtorAsync(ID)
          If Not mreply1.Success Then
            DisplayErrorMessage("Split Pupil and Debtor", mreply1.ErrorContext, True, Nothing)
            Return New CommandReplyContext(True)
          End If
          ' The first model in the reply carries the outcome; a non-zero ErrorNumber converts to
          ' True and is shown as an error.
          Dim ErrorNumber = mreply1.ModelList(0).ErrorNumber
          If ErrorNumber Then
            DisplayErrorMessage("Split Pupil and Debtor", mreply1.ModelList(0).ErrorMessage, True)
            Return New CommandReplyContext(True)
          End If
          ' The new debtor's ID comes back as a nullable value and is read with Value, so a
          ' successful reply must carry it.
          DebtorID = mreply1.ModelList(0).Debtor.Value
          ' The record card selection is awaited before the lookup list is touched, so the list is
          ' in its expected state when the new debtor is added.
          Dim mreply2 = Await CType(DirectCast(DisplayContainerViewModel, DisplayContainerViewModel).LKViewModelCollection, LKBaseViewModelCollection).DisplayContainerViewModel.SelectRecordCardAsync()
          If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKContactViewModelCollection Then
            LKContactViewModelCollection = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKContactViewModelCollection)
            ' The new debtor's lookup entry is a clone of this contact's lookup model with only
            ' ContactID changed. The original entry is left untouched, and the new one appears in
            ' the list as the current item.
            Dim LKModel As LKContactModel = DirectCast(DirectCast(LKViewModel, LKContactViewModel).LKContactModel.Clone, LKContactModel)
            LKModel.ContactID = DebtorID
            Dim LKVM = New LKContactViewModel With {
              .LKContactModel = LKModel
            }
            LKContactViewModelCollection.VMLK.Add(LKVM)
            ' The collection is told that its filtered view changed, so bound lists pick up the
            ' added entry.
            LKContactViewModelCollection.RaisePropertyChanged("vmFilteredLK")
            LKContactViewModelCollection.CurrentLKModel = LKVM
          End If
        End Using
        Return New CommandReplyContext(True)

      Case "SwapDebtor"
        If Modified Then
          DisplayMessage("Swap Debtor", "Please save any modifications before taking this option")
          Return New CommandReplyContext(True)
        End If
        ' The swap is irreversible on the server side, so the user must confirm it; declining
        ' still counts as processed.
        Dim mResponse = Question(XperiosLanguage.GetLanguageString("SwapDebtor_Label", "Swap Debtor"), XperiosLanguage.GetLanguageString("SwapDebtor_Question", "This option will Swap the debtors associated with this pupil to the contact specified as Contact 1 - Do you wish to proceed"))
        If Not mResponse Then Return New CommandReplyContext(True)
        Using mProxy As New PupilProxy
          ' The pupil's Contact1ID is nullable and read with Value, so a Contact 1 must be set for
          ' this call to go ahead.
          Dim swapReply = Await mProxy.Pupil_ChangeDebtorAsync(PupilViewModel.PupilID, PupilViewModel.Contact1ID.Value)
          If Not swapReply.Success Then
            DisplayErrorMessage("Swap Debtor", swapReply.ErrorContext, True, Nothing)
            Return New CommandReplyContext(True)
          End If
          ' The contact is reloaded after a successful swap so the screen shows the debtors now
          ' recorded on the server.
          Await GetItemAsync()
        End Using
        Return New CommandReplyContext(True)

      Case Else
        ' The category of the current tab is worked out once; the delete prompt text and the
        ' archive-flag update below both depend on it.
        Dim cc = CurrentTabContactCategory()
        Select Case SelectedTabIndex
          Case 0
            Select Case CStr(Param)
              Case "MakeUser"
                ' An invitation is sent from the current user's work email, so an empty address
                ' stops the command before any user record is created.
                If XperiosViewModel.CurrentUserModel.ContactModel.WorkEmail = "" Then
                  DisplayErrorMessage(XperiosLanguage.GetLanguageString("SendUserInvite_Label", "Send User Invite"), XperiosLanguage.GetLanguageString("AddEmailAddressError_Label", "Before sending an Email invitation you must first add you own email address to your user record"), True)
                  Return New CommandReplyContext(True)
                End If
                ' Each Make command follows the same sequence. It creates the role view model with
                ' this contact as parent, lets CreateNewContactTypeAsync attach it, merges its
                ' toolbar into the contact's, and raises change notifications so the new tab and
                ' toolbar appear.
                UserViewModel = New UserViewModel(False, Me, Me, False) With {
                  .ContactViewModel = Me,
                  .MenuItem = MenuItem
                }
                UserViewModel.ContactViewModel = Me
                Await CreateNewContactTypeAsync(UserViewModel)
                XperiosViewModel.MergeToolbars(ToolBarItems, UserViewModel.DefineMenuToolBar)
                RaisePropertyChanged(NameOf(ToolBarItemsEnumerable))
                RaisePropertyChanged(NameOf(UserViewModel))
                RaisePropertyChanged(NameOf(WorkEmail_Visible))
                ' An invite email is only required when the contact has no ZendevioContactID.
                If ZendevioContactID Is Nothing Then
                  UserViewModel.InviteEmailRequired = True
                End If
                Return New CommandReplyContext(True)
              Case "MakeDebtor"
                DebtorViewModel = New DebtorViewModel(False, Me, Me, False) With {
                  .ContactViewModel = Me,
                  .MenuItem = MenuItem
                }
                DebtorViewModel.ContactViewModel = Me
                Await CreateNewContactTypeAsync(DebtorViewModel)
                XperiosViewModel.MergeToolbars(ToolBarItems, DebtorViewModel.DefineMenuToolBar)
                RaisePropertyChanged(NameOf(ToolBarItemsEnumerable))
                RaisePropertyChanged(NameOf(DebtorViewModel))
                Return New CommandReplyContext(True)
              Case "MakePupil"
                PupilViewModel = New PupilViewModel(False, Me, Me, False) With {
                  .ContactViewModel = Me,
                  .MenuItem = MenuItem
                }
                PupilViewModel.ContactViewModel = Me
                Await CreateNewContactTypeAsync(PupilViewModel)
                ' Unlike the other roles, a new pupil also needs its school list loaded before the
                ' pupil tab is usable.
                Await PupilViewModel.LoadPupilSchoolsAsync()
                XperiosViewModel.MergeToolbars(ToolBarItems, PupilViewModel.DefineMenuToolBar)
                RaisePropertyChanged(NameOf(PupilViewModel))
                RaisePropertyChanged(NameOf(ToolBarItemsEnumerable))
                Return New CommandReplyContext(True)
              Case "MakeTeacher"
                TeacherViewModel = New TeacherViewModel(False, Me, Me, False) With {
                  .ContactViewModel = Me,
                  .MenuItem = MenuItem
                }
                TeacherViewModel.ContactViewModel = Me
                Await CreateNewContactTypeAsync(TeacherViewModel)
                XperiosViewModel.MergeToolbars(ToolBarItems, TeacherViewModel.DefineMenuToolBar)
                RaisePropertyChanged(NameOf(ToolBarItemsEnumerable))
                ' Activity plans created from this contact are owned by the teacher role; the
                ' school and centre cases set the owner type the same way.
                ActivityPlanViewModelCollection.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Teacher
                TeacherViewModel.DateStarted = DateTime.Now.Date
                ' The new teacher opens on its tab 1 with a start date of today; the time part is
                ' dropped by Date.
                TeacherViewModel.SelectedTabIndex = 1
                RaisePropertyChanged(NameOf(TeacherViewModel))
                Return New CommandReplyContext(True)
              Case "MakeSchool"
                SchoolViewModel = New SchoolViewModel(False, Me, Me, False) With {
                  .ContactViewModel = Me,
                  .MenuItem = MenuItem
                }
                SchoolViewModel.ContactViewModel = Me
                Await CreateNewContactTypeAsync(SchoolViewModel)
                XperiosViewModel.MergeToolbars(ToolBarItems, SchoolViewModel.DefineMenuToolBar)
                RaisePropertyChanged(NameOf(ToolBarItemsEnumerable))
                ActivityPlanViewModelCollection.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.School
                RaisePropertyChanged(NameOf(SchoolViewModel))
                ' A school also needs a debtor role, which is created only if the contact does not
                ' already have one. This keeps an existing debtor and its data.
                If DebtorViewModel Is Nothing Then
                  DebtorViewModel = New DebtorViewModel(False, Me, Me, False) With {
                    .ContactViewModel = Me,
                    .MenuItem = MenuItem
                  }
                  DebtorViewModel.ContactViewModel = Me
                  Await CreateNewContactTypeAsync(DebtorViewModel)
                  XperiosViewModel.MergeToolbars(ToolBarItems, DebtorViewModel.DefineMenuToolBar)
                  RaisePropertyChanged(NameOf(ToolBarItemsEnumerable))
                  RaisePropertyChanged(NameOf(DebtorViewModel))
                End If
                Return New CommandReplyContext(True)
              Case "MakeCentre"
                CentreViewModel = New CentreViewModel(False, Me, Me, False) With {
                  .ContactViewModel = Me,
                  .MenuItem = MenuItem
                }
                CentreViewModel.ContactViewModel = Me
                Await CreateNewContactTypeAsync(CentreViewModel)
                XperiosViewModel.MergeToolbars(ToolBarItems, CentreViewModel.DefineMenuToolBar)
                RaisePropertyChanged(NameOf(ToolBarItemsEnumerable))
                ActivityPlanViewModelCollection.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Centre
                RaisePropertyChanged(NameOf(CentreViewModel))
                Return New CommandReplyContext(True)
              Case "MakeRepairer"
                RepairerViewModel = New RepairerViewModel(False, Me, Me, False) With {
                  .ContactViewModel = Me,
                  .MenuItem = MenuItem
                }
                RepairerViewModel.ContactViewModel = Me
                Await CreateNewContactTypeAsync(RepairerViewModel)
                XperiosViewModel.MergeToolbars(ToolBarItems, RepairerViewModel.DefineMenuToolBar)
                RaisePropertyChanged(NameOf(ToolBarItemsEnumerable))
                RaisePropertyChanged(NameOf(RepairerViewModel))
                Return New CommandReplyContext(True)
              Case "AssociateContact"
                ' When the association lookups fail to load, the screen stays in its current mode;
                ' the command is still reported as processed.
                If Not (Await LoadContactAssociationLookupsAsync()).Success Then Return New CommandReplyContext(True)
                ContactDisplayMode = ContactDisplayModeEnum.AssociateContactMode
                LKContactViewModelCollection = New LKContactViewModelCollection With {
                  .ShowAdditionalFilterArea = False
                }
                ' Associations pair an individual with an organisation, so the lookup shows only
                ' the opposite kind of contact. An individual becomes ChildContactID, and an
                ' organisation becomes ContactID. SelectedLKAction later fills in the other side
                ' from the contact the user picks.
                If Individual Then
                  LKContactViewModelCollection.IncludeIndividuals = False
                  LKContactViewModelCollection.IncludeOrganisations = True
                  Dim LKModel As New LKContactAssociationModel With {
                    .ChildContactID = ID
                  }
                  ContactAssociationViewModel = New ContactAssociationViewModel(ContactAssociationViewModelCollection, False, New ContactAssociationModel, New LKContactAssociationViewModel With {.LKContactAssociationModel = LKModel}, False) With {.ChildContactID = ID}
                  LKContactViewModelCollection.SelectedAction = AddressOf SelectedLKAction
                Else
                  LKContactViewModelCollection.IncludeIndividuals = True
                  LKContactViewModelCollection.IncludeOrganisations = False
                  Dim LKModel As New LKContactAssociationModel With {
                    .ContactID = ID
                  }
                  ContactAssociationViewModel = New ContactAssociationViewModel(ContactAssociationViewModelCollection, False, New ContactAssociationModel, New LKContactAssociationViewModel With {.LKContactAssociationModel = LKModel}, False) With {.ContactID = ID}
                  LKContactViewModelCollection.SelectedAction = AddressOf SelectedLKAction
                End If
                ' Lookups for the association collection are loaded after the new association view
                ' model exists. The toolbar and tab visibility are then refreshed for association
                ' mode.
                Await ContactAssociationViewModelCollection.LoadLookupsAsync
                ToolbarCoordinator.RefreshToolbarInline()
                RaisePropertyChanged(NameOf(TabVisible))
                Return New CommandReplyContext(True)
              Case "ReturnToEdit"
                ' The screen leaves association mode without adding anything and returns to the
                ' first sub-tab.
                ContactDisplayMode = ContactDisplayModeEnum.EditMode
                RaisePropertyChanged(NameOf(TabVisible))
                SelectedSubTabIndex = 0
                RaisePropertyChanged(NameOf(SelectedSubTabIndex))
                ToolbarCoordinator.RefreshToolbarInline()
                Return New CommandReplyContext(True)
              Case "AddAssociation"
                If Individual Then
                  ' A duplicate is any existing association whose other side matches the picked
                  ' contact. For an individual that side is ContactID, and for an organisation it
                  ' is ChildContactID. For example, picking an organisation already listed for
                  ' this individual shows the error and adds nothing.
                  If ContactAssociationViewModelCollection.VmFilteredList.Any(Function(f) f.ContactID = LKContactViewModelCollection.CurrentLKModel.ID) Then
                    DisplayErrorMessage("Add Association", "Association already exists", True)
                    Return New CommandReplyContext(True)
                  End If
                Else
                  If ContactAssociationViewModelCollection.VmFilteredList.Any(Function(f) f.ChildContactID = LKContactViewModelCollection.CurrentLKModel.ID) Then
                    DisplayErrorMessage("Add Association", "Association already exists", True)
                    Return New CommandReplyContext(True)
                  End If
                End If
                Await ContactAssociationViewModelCollection.AddAssociationAsync(ContactAssociationViewModel)
                ' The association is only added to the in-memory collection here, so the contact
                ' is flagged as modified. The screen then returns to edit mode on the first
                ' sub-tab.
                Modified = True
                ContactDisplayMode = ContactDisplayModeEnum.EditMode
                SelectedSubTabIndex = 0
                RaisePropertyChanged(NameOf(AssociationsHaveEmail))
                ContactAssociationViewModelCollection.RaisePropertyChanged("Associations_Visible")
                ContactAssociationViewModel.RaisePropertyChanged("PortalAccess_Visible")
                RaisePropertyChanged(NameOf(TabVisible))
                ToolbarCoordinator.RefreshToolbarInline()
                Return New CommandReplyContext(True)
              Case "DeleteAssociation"
                ' Delete does nothing when no association is selected, but the visibility
                ' notifications below are raised either way.
                If ContactAssociationViewModelCollection.CurrentListViewModel IsNot Nothing Then
                  ' Only list data may be loaded for the selected association, so its full item is
                  ' fetched first. Marking it deleted needs the item model.
                  If ContactAssociationViewModelCollection.CurrentListViewModel.ItemModel Is Nothing Then
                    Dim reply2 = Await ContactAssociationViewModelCollection.CurrentListViewModel.GetItemAsync(0)
                    If Not reply2.Success Then
                      DisplayErrorMessage("Delete Association", reply2.ErrorContext, True, Nothing)
                      Return New CommandReplyContext(True)
                    End If
                  End If
                  ' Both the item model and its lookup entry are marked deleted so neither is
                  ' written back. Refreshing with KeepCurrent then redraws the list without
                  ' changing which record is current.
                  ContactAssociationViewModelCollection.CurrentListViewModel.ItemModel.MarkAllAsDeleted()
                  ContactAssociationViewModelCollection.CurrentListViewModel.LKContactAssociationViewModel.LKContactAssociationModel.MarkAllAsDeleted()
                  ContactAssociationViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
                  Modified = True
                  ToolbarCoordinator.RefreshToolbarInline()
                End If
                RaisePropertyChanged(NameOf(AssociationsHaveEmail))
                ContactAssociationViewModelCollection.RaisePropertyChanged("Associations_Visible")
                Return New CommandReplyContext(True)
              Case Else
                ' Other main-tab commands go to the activity journal when its view is active.
                ' Otherwise mReply still holds the communication handler's unprocessed reply, so
                ' the base handler is called.
                If Contact_ActivityJournalViewModelCollection.ViewIsActive Then
                  mReply = Await Contact_ActivityJournalViewModelCollection.ProcessCommandAsync(Param)
                End If
                Return If(mReply.CommandProcessed, mReply, Await MyBase.ProcessCommandAsync(Param))
            End Select
          ' Tabs 9 and 10 have their own command handling; anything they leave unprocessed falls
          ' back to the base class.
          Case 9
            mReply = Await ZendevioAccessViewModel.ProcessCommandAsync(Param)
            Return If(mReply.CommandProcessed, mReply, Await MyBase.ProcessCommandAsync(Param))
          Case 10
            mReply = Await CustomerViewModel.ProcessCommandAsync(Param)
            Return If(mReply.CommandProcessed, mReply, Await MyBase.ProcessCommandAsync(Param))
          Case Else
            Select Case CStr(Param)
              Case "EditRecord"
                ' Editing needs the tab's record loaded, so it is fetched only when no item model
                ' is present yet.
                If VMModel.ItemModelBase Is Nothing Then Await VMModel.GetItemAsync(0)
                Return New CommandReplyContext(True)
              Case "RestoreRecord"
                ' Restore does not return here; it falls through to the second Select, which
                ' copies the new archive state into the lookup list.
                Await VMModel.RestoreAsync()
                ToolbarCoordinator.RefreshToolbarInline()
              Case "DeleteRecord"
                ' The prompt is built from the display name in possessive form plus the category
                ' name. For example, "Jane Smith" on the Debtor tab gives "Jane Smith's Debtor
                ' details", and a name already ending in "'s" gets no extra suffix.
                Dim deleteQuestion = DisplayName
                If deleteQuestion.Substring(deleteQuestion.Length - 2, 2) <> "'s" Then
                  deleteQuestion += "'s"
                End If
                Dim ccName = cc.ToString
                ' A category name longer than 15 characters contributes only its text from
                ' position 15 onward; shorter names are used whole.
                deleteQuestion += " " + If(ccName.Length > 15, ccName.Substring(15), ccName) + " details"
                Dim reply = Await VMModel.DeleteAsync(deleteQuestion, True)
                ' ResultInformation is parsed as an integer only when the delete succeeded and
                ' returned some text.
                If reply.Success AndAlso reply.ResultInformation <> "" Then
                  If CInt(reply.ResultInformation) = 3 Then
                    ' When the result is 3, Xor toggles the current tab's category flag on the
                    ' contact. For example, Pupil plus Debtor Xor Debtor leaves Pupil.
                    ItemModel.ContactCategory = ItemModel.ContactCategory Xor cc
                  End If
                  ' When the result is 3 or 4 the screen returns to the main tab, and tab
                  ' visibility is refreshed in every successful case.
                  If CInt(reply.ResultInformation) = 3 Or CInt(reply.ResultInformation) = 4 Then
                    SelectedTabIndex = 0
                  End If
                  RaisePropertyChanged(NameOf(TabVisible))
                End If
              Case Else
                mReply = Await VMModel.ProcessCommandAsync(Param)
                If mReply.CommandProcessed Then
                  Return mReply
                End If
            End Select
            Select Case CStr(Param)
              Case "RestoreRecord", "DeleteRecord"
                ' The lookup list keeps an archive flag for each role, so the role on the current
                ' tab gets the archive state its view model now has. A category not listed here
                ' leaves the lookup unchanged.
                Select Case cc
                  Case ContactCategoryEnum.Debtor
                    LKContactViewModel.LKContactModel.DebtorArchive = VMModel.Archive
                  Case ContactCategoryEnum.Booker
                    LKContactViewModel.LKContactModel.BookerArchive = VMModel.Archive
                  Case ContactCategoryEnum.Centre
                    LKContactViewModel.LKContactModel.CentreArchive = VMModel.Archive
                  Case ContactCategoryEnum.Pupil
                    LKContactViewModel.LKContactModel.PupilArchive = VMModel.Archive
                  Case ContactCategoryEnum.Repairer
                    LKContactViewModel.LKContactModel.RepairerArchive = VMModel.Archive
                  Case ContactCategoryEnum.School
                    LKContactViewModel.LKContactModel.SchoolArchive = VMModel.Archive
                  Case ContactCategoryEnum.Teacher
                    LKContactViewModel.LKContactModel.TeacherArchive = VMModel.Archive
                  Case ContactCategoryEnum.User
                    LKContactViewModel.LKContactModel.UserArchive = VMModel.Archive
                  Case ContactCategoryEnum.Customer
                    LKContactViewModel.LKContactModel.CustomerArchive = VMModel.Archive
                End Select
                Using ToolbarCoordinator.BeginScope
                  ' When the role record is now active but the contact itself is archived, the
                  ' contact is restored as well. This prevents an active role from sitting on an
                  ' archived contact.
                  If Not VMModel.Archive And Archive Then
                    Dim restoreReply = Await RestoreAsync()
                  End If
                  RaisePropertyChanged(NameOf(TabIconColour))
                  ToolbarCoordinator.RequestToolbarRefresh()
                End Using
                Return New CommandReplyContext(True)
              Case Else
                Select Case SelectedTabIndex
                  ' On tabs 2, 3, 4, 5 and 7 the command goes to the pupil activity collection,
                  ' and to the ledger collection when activities leave it unprocessed. The
                  ' ledger's reply is returned when it handles the command; every other path ends
                  ' in the base handler.
                  Case 2, 3, 4, 5, 7
                    mReply = Await PupilActivityViewModelCollection.ProcessCommandAsync(Param)
                    If Not mReply.CommandProcessed Then
                      mReply = Await ContactLedgerViewModelCollection.ProcessCommandAsync(Param)
                      If mReply.CommandProcessed Then
                        Return mReply
                      End If
                    End If
                End Select
                Return Await MyBase.ProcessCommandAsync(Param)
            End Select
        End Select
    End Select
  End Function
  ''' <summary>
  ''' The contact picked in the association lookup becomes the other side of the new association:
  ''' the organisation for an individual, the individual for an organisation.
  ''' </summary>
  Private Sub SelectedLKAction(LKContactViewModel As LKContactViewModel)
    ' The callback does nothing unless an association is being built and a contact was actually
    ' picked.
    If ContactAssociationViewModel Is Nothing OrElse LKContactViewModel Is Nothing Then Return
    ' The picked contact fills the side the association command left empty, matching the
    ' individual or organisation split set up there.
    If Individual Then
      ContactAssociationViewModel.ContactID = LKContactViewModel.ID
    Else
      ContactAssociationViewModel.ChildContactID = LKContactViewModel.ID
    End If
    ' Choosing a contact can change which toolbar actions apply, such as adding the association,
    ' so the toolbar is refreshed straight away.
    ToolbarCoordinator.RefreshToolbarInline()
  End Sub
End Class
