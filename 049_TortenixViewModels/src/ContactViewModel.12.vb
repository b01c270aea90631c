' Routes toolbar commands for a contact record card according to the selected tab, and runs the
' contact's association workflow. On tab 0 it creates role view models for the contact, and it
' adds or removes contact associations. Tab 9 goes first to ZendevioAccessViewModel. Any other tab
' acts on that tab's role view model. Associating runs in order: AssociateContact switches the
' display mode and opens a lookup, the lookup's pick calls the private AssociateContact sub to
' fill the new association, then AddAssociation or ReturnToEdit brings the card back to EditMode.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System.ComponentModel
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Zendevio.Core

Partial Public Class ContactViewModel
  Inherits RecordCardBaseViewModel(Of ContactModel)

  ''' <summary>
  ''' Returns a CommandReplyContext whose CommandProcessed is True once some handler has dealt with
  ''' Param. A result of False lets the caller try elsewhere.
  ''' </summary>
  Public Overrides Async Function ProcessCommandAsync(
                                 Param As String
                               ) As Task(Of CommandReplyContext)

    Dim Processed As CommandReplyContext

    ' On a role tab, RestoreRecord and DeleteRecord must act on that role, not on the contact. For
    ' example, DeleteRecord on tab 3 skips the base handler and reaches the role branch below.
    If Param = "RestoreRecord" OrElse
       Param = "DeleteRecord" Then
      If SelectedTabIndex <> 0 Then GoTo DoTab
    End If

    'call base method
    Processed = Await MyBase.ProcessCommandAsync(Param)

    'get out if processed...
    If Processed.CommandProcessed Then Return Processed

DoTab:

    ' Tab 0 holds the contact's own details, tab 9 holds Zendevio access, and every other index is
    ' a role tab served by CurrentTabViewModel.
    Select Case SelectedTabIndex
      Case 0

        Select Case Param
          ' Each Make case below builds a new role view model for this contact in the same steps:
          ' construct, RecordCardViewModelCreate, link, CreateNewContactType, then notify.
          ' ContactViewModel is assigned both in the initializer and after
          ' RecordCardViewModelCreate, so the role points at this contact during creation and
          ' afterwards.
          Case "MakeUser"
            UserViewModel = New UserViewModel(False,
                                                     Me,
                                                     ParentContainerViewModel,
                                                     Nothing) With {
                                                     .ContactViewModel = Me}
            UserViewModel.RecordCardViewModelCreate(MenuItem)
            UserViewModel.ContactViewModel = Me
            CreateNewContactType(UserViewModel)

            ' Raising the change lets bindings pick up the newly created role view model.
            RaisePropertyChanged(NameOf(UserViewModel))

            ' An invite email is needed only when this contact has no ZendevioContactID yet.
            If ZendevioContactID Is Nothing Then
              'execute invite for zendevio user...
              UserViewModel.InviteEmailRequired = True
            End If

            Return New CommandReplyContext(True)

          ' Same steps as MakeUser, but with no invite flag.
          Case "MakeDebtor"
            DebtorViewModel = New DebtorViewModel(False,
                                                     Me,
                                                     ParentContainerViewModel,
                                                     Nothing) With {
                                                     .ContactViewModel = Me}
            DebtorViewModel.RecordCardViewModelCreate(MenuItem)
            DebtorViewModel.ContactViewModel = Me
            CreateNewContactType(DebtorViewModel)

            RaisePropertyChanged(NameOf(DebtorViewModel))

            Return New CommandReplyContext(True)

          Case "MakePupil"
            PupilViewModel = New PupilViewModel(False,
                                                     Me,
                                                     ParentContainerViewModel,
                                                     Nothing) With {
                                                     .ContactViewModel = Me}
            PupilViewModel.RecordCardViewModelCreate(MenuItem)
            PupilViewModel.ContactViewModel = Me
            CreateNewContactType(PupilViewModel)

            RaisePropertyChanged(NameOf(PupilViewModel))

            Return New CommandReplyContext(True)

          Case "MakeTeacher"
            TeacherViewModel = New TeacherViewModel(False,
                                                     Me,
                                                     ParentContainerViewModel,
                                                     Nothing) With {
                                                     .ContactViewModel = Me}
            TeacherViewModel.RecordCardViewModelCreate(MenuItem)
            TeacherViewModel.ContactViewModel = Me
            CreateNewContactType(TeacherViewModel)

            RaisePropertyChanged(NameOf(TeacherViewModel))

            Return New CommandReplyContext(True)

          Case "MakeSchool"
            SchoolViewModel = New SchoolViewModel(False,
                                                     Me,
                                                     ParentContainerViewModel,
                                                     Nothing) With {
                                                     .ContactViewModel = Me}
            SchoolViewModel.RecordCardViewModelCreate(MenuItem)
            SchoolViewModel.ContactViewModel = Me
            CreateNewContactType(SchoolViewModel)

            RaisePropertyChanged(NameOf(SchoolViewModel))

            Return New CommandReplyContext(True)

          Case "MakeCentre"
            CentreViewModel = New CentreViewModel(False,
                                                     Me,
                                                     ParentContainerViewModel,
                                                     Nothing) With {
                                                     .ContactViewModel = Me}
            CentreViewModel.RecordCardViewModelCreate(MenuItem)
            CentreViewModel.ContactViewModel = Me
            CreateNewContactType(CentreViewModel)

            RaisePropertyChanged(NameOf(CentreViewModel))

            Return New CommandReplyContext(True)

          Case "MakeRepairer"
            RepairerViewModel = New RepairerViewModel(False,
                                                     Me,
                                                     ParentContainerViewModel,
                                                     Nothing) With {
                                                     .ContactViewModel = Me}
            RepairerViewModel.RecordCardViewModelCreate(MenuItem)
            RepairerViewModel.ContactViewModel = Me
            CreateNewContactType(RepairerViewModel)

            RaisePropertyChanged(NameOf(RepairerViewModel))

            Return New CommandReplyContext(True)

          Case "AssociateContact"
            ' A failed fetch has shown its error and left no collection, so the mode is not entered.
            If Not (Await LoadContactAssociationLookupsAsync()).Success Then Return New CommandReplyContext(True)

            ' Entering AssociateContactMode changes which tabs show, which is why TabVisible is
            ' raised at the end of this case.
            ContactDisplayMode = ContactDisplayModeEnum.AssociateContactMode
            LKContactViewModelCollection = New LKContactViewModelCollection() With
          {.ShowAdditionalFilterArea = False}
            ' An individual is linked only to organisations and is the child side, so
            ' ChildContactID is preset to this ID. An organisation is linked only to individuals
            ' and is the parent side, so ContactID is preset. The side left empty is filled by
            ' AssociateContact once the user picks from the lookup.
            If Individual Then
              LKContactViewModelCollection.IncludeIndividuals = False
              LKContactViewModelCollection.IncludeOrganisations = True
              Dim LKContactAssociationModel As New LKContactAssociationModel With {
                .ChildContactID = ID
              }
              ContactAssociationViewModel = New ContactAssociationViewModel(ContactAssociationViewModelCollection, False) With {
                .ItemModel = New ContactAssociationModel,
                .LKViewModel = New LKContactAssociationViewModel() With {
                  .LKContactAssociationModel = LKContactAssociationModel
                },
                .ChildContactID = ID
              }
              ' The lookup's selection callback fills the other side of
              ' ContactAssociationViewModel.
              LKContactViewModelCollection.SelectedAction = Sub(a As LKContactViewModel) AssociateContact(a)
            Else
              LKContactViewModelCollection.IncludeIndividuals = True
              LKContactViewModelCollection.IncludeOrganisations = False
              Dim LKContactAssociationModel As New LKContactAssociationModel With {
                .ContactID = ID
              }
              ContactAssociationViewModel = New ContactAssociationViewModel(ContactAssociationViewModelCollection, False) With {
                .ItemModel = New ContactAssociationModel,
                .LKViewModel = New LKContactAssociationViewModel() With {
                  .LKContactAssociationModel = LKContactAssociationModel
                },
                .ContactID = ID
              }
              LKContactViewModelCollection.SelectedAction = Sub(a As LKContactViewModel) AssociateContact(a)
            End If
            ' The association collection's lookups are loaded before the toolbar is refreshed for
            ' the new mode.
            Await ContactAssociationViewModelCollection.LoadLookups()
            RefreshToolBar()
            RaisePropertyChanged(NameOf(TabVisible))
            Return New CommandReplyContext(True)

          ' Leaves association mode without adding anything; the prepared
          ' ContactAssociationViewModel is simply no longer used.
          Case "ReturnToEdit"
            ContactDisplayMode = ContactDisplayModeEnum.EditMode
            RefreshToolBar()
            RaisePropertyChanged(NameOf(TabVisible))
            Return New CommandReplyContext(True)

          Case "AddAssociation"
            'check if association already exists...
            If Individual Then
              ' Duplicates are checked on the side that was picked. For example, if individual 12
              ' picked organisation 40 and the list already holds an entry with ContactID 40, an
              ' error shows and nothing is added. The reply is still True, so the command counts
              ' as handled.
              If ContactAssociationViewModelCollection.vmList.Any(
                Function(x) x.ContactID = ContactAssociationViewModel.ContactID) Then _
                BaseViewModel.DisplayErrorMessage("Add Association", "Association already exists") : Return New CommandReplyContext(True)
            Else
              If ContactAssociationViewModelCollection.vmList.Any(
                Function(x) x.ChildContactID = ContactAssociationViewModel.ChildContactID) Then _
                BaseViewModel.DisplayErrorMessage("Add Association", "Association already exists") : Return New CommandReplyContext(True)
            End If

            ' Adding sets Modified, so the contact is flagged as changed, and the card then
            ' returns to EditMode.
            Await ContactAssociationViewModelCollection.AddAssociation(ContactAssociationViewModel)
            Modified = True
            ContactDisplayMode = ContactDisplayModeEnum.EditMode
            RefreshToolBar()
            RaisePropertyChanged(NameOf(TabVisible))
            Return New CommandReplyContext(True)

          Case "DeleteAssociation"

            ' When the selected association row has no ItemModel yet, it is fetched with
            ' GetItem(0) first. A failed fetch shows the error and stops before anything is
            ' marked.
            If ContactAssociationViewModelCollection.CurrentListViewModel Is Nothing OrElse
         ContactAssociationViewModelCollection.CurrentListViewModel.ItemModel Is Nothing Then
              If ContactAssociationViewModelCollection.CurrentListViewModel IsNot Nothing Then
                Dim Reply As ServerReplyContext =
                                Await ContactAssociationViewModelCollection.CurrentListViewModel.GetItem(0)
                If Not Reply.Success Then _
                            DisplayErrorMessage("Delete Association", Reply.ErrorContext, Nothing) : Return New CommandReplyContext(True)
              End If
            End If

            ' With no row selected, nothing is marked, and the command still reports as processed.
            If ContactAssociationViewModelCollection.CurrentListViewModel IsNot Nothing Then
              ' The item model and its lookup model are both marked as deleted rather than removed
              ' from the list. RefreshCollectionList then updates the list, and Modified flags the
              ' contact as changed.
              ContactAssociationViewModelCollection.CurrentListViewModel.ItemModel.MarkAllAsDeleted()
              ContactAssociationViewModelCollection.CurrentListViewModel.LKContactAssociationViewModel _
                                                   .LKContactAssociationModel.MarkAllAsDeleted()

              ContactAssociationViewModelCollection.RefreshCollectionList()

              Modified = True

              RefreshToolBar()
            End If

            Return New CommandReplyContext(True)

          Case Else
            ' Unknown commands on tab 0 report as not processed, so the caller can handle them.
            Return New CommandReplyContext(False)

        End Select

      Case 9

        ' The Zendevio access view model gets the first chance at the command; the base handles
        ' whatever it does not.
        Processed = Await ZendevioAccessViewModel.ProcessCommandAsync(Param)
        If Not Processed.CommandProcessed Then
          Return Await MyBase.ProcessCommandAsync(Param)
        Else
          Return Processed
        End If

      Case Else

        ' The role view model behind the selected tab serves every command in this branch.
        Dim Model As IRecordCardBaseViewModel = CurrentTabViewModel()

        Select Case Param

          Case "EditRecord"

            ' EditRecord loads the role item only when it is not loaded yet. The fetch reply is
            ' not checked, and the command is always reported as processed.
            If Model.ItemModelBase Is Nothing Then
              Dim Reply As ServerReplyContext =
                    Await Model.GetItemAsync(0)
            End If

            Return New CommandReplyContext(True)

          Case "RestoreRecord"

            Dim Reply As ServerReplyContext =
                  Await Model.RestoreAsync()

            ' Restoring can change the tab's state, so the icon colour is raised and the toolbar
            ' refreshed.
            RaisePropertyChanged(NameOf(TabIconColour))
            RefreshToolBar()

            Return Reply.ToCommandReplyContext(True)

          Case "DeleteRecord"

            Dim CC As TortenixEnums.ContactCategoryEnum = CurrentTabContactCategory()
            Dim mess As String = DisplayName
            ' The name is made possessive unless it already ends in "'s". For example, "Smith"
            ' becomes "Smith's", while "James's" stays the same.
            If mess.Substring(mess.Length - 2, 2) <> "'s" Then
              mess &= "'s"
            End If
            ' The first 15 characters ("ContactCategory") of the category's enum member name are
            ' dropped, and the rest names the details in the delete prompt; a short name is kept.
            Dim CCName As String = CC.ToString
            ' For example, a member named ContactCategoryPupil would give "Smith's Pupil details".
            mess &= " " & If(CCName.Length > 15, CCName.Substring(15), CCName) & " details"

            Dim Reply As ServerReplyContext =
                  Await Model.DeleteAsync(mess)

            If Reply.Success Then
              ' The delete archives the role where other records still use it (a soft delete)
              ' and deletes it otherwise; the role's model shows which.
              Dim RoleModel = TryCast(Model.ItemModelBase, IRecordCardBaseModel)
              Dim SetAsDeleted As Boolean = RoleModel IsNot Nothing AndAlso RoleModel.Archive
              Dim Deleted As Boolean = Model.ItemModelBase IsNot Nothing AndAlso Model.ItemModelBase.WasDeleted
              If SetAsDeleted Then
                ' Xor clears the role's bit from the contact's category flags when that bit is
                ' set. For example, a category of 5 with a CC of 4 leaves 1.
                ItemModel.ContactCategory = ItemModel.ContactCategory Xor CC
              End If
              ' Once the role is archived or deleted, its tab no longer applies, so the card
              ' returns to the contact's own tab 0.
              If SetAsDeleted Or Deleted Then
                SelectedTabIndex = 0
              End If
              ' Tab visibility and icon colour depend on the role changes just made, so both are
              ' raised after a successful delete.
              RaisePropertyChanged(NameOf(TabVisible))
              RaisePropertyChanged(NameOf(TabIconColour))
            End If

            Return Reply.ToCommandReplyContext(True)

          Case Else

            ' Any other command goes to the role view model first, then falls back to the base
            ' handler.
            Processed = Await Model.ProcessCommandAsync(Param)
            If Not Processed.CommandProcessed Then
              Return Await MyBase.ProcessCommandAsync(Param)
            Else
              Return Processed
            End If

        End Select

    End Select

  End Function

  ''' <summary>
  ''' The contact picked in the lookup while associating fills the side of the new association
  ''' that is not this contact; AddAssociation then adds it.
  ''' </summary>
  Private Sub AssociateContact(LKContact As LKContactViewModel)
    ' Nothing is filled unless an association is being prepared and a contact was picked.
    If ContactAssociationViewModel Is Nothing OrElse LKContact Is Nothing Then Exit Sub
    ' A ChildContactID equal to this ID means this contact is the child, so the picked contact
    ' becomes the parent ContactID. Otherwise the pick becomes the child.
    If ContactAssociationViewModel.ChildContactID = ID Then
      ContactAssociationViewModel.ContactID = LKContact.ID
    Else
      ContactAssociationViewModel.ChildContactID = LKContact.ID
    End If
    ' The toolbar is refreshed so commands such as AddAssociation reflect the completed
    ' association.
    RefreshToolBar()
  End Sub

End Class
