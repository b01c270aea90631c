' Builds outgoing email, SMS and other messages for a contact, and loads the association and
' related-pupil lookups they depend on. SendMessageAsync first calls
' LoadContactAssociationLookupsAsync. It then fills a CommunicationsViewModel's recipients from
' the contact itself, from its associations, or from both, according to the mode and to
' Individual, and hands it to the view loader. The association collection is shared state: it is
' created once, set back to Nothing after a failed fetch so a later call retries, and given
' ResolveAssociatedContactAction as its selection handler. In edit mode the contact lookups of
' every association row are also read in the background.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports VelneNor.Sdk.Files

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel


#Region "	COMMUNICATIONS SUPPORT"

    ''' <summary>
    ''' The returned reply of the lookup load is not checked, so a message can still be built
    ''' without associations; only the contact's own details are then used.
    ''' </summary>
    Public Async Function SendMessageAsync(CommunicationMode As CommunicationsViewModel.CommunicationModeEnum) As Task

        'Load lookups to ensure that associations are loaded and we can resolve the communication info...
        Await LoadContactAssociationLookupsAsync()
        ' The collection is Nothing when the association fetch failed; that error is already shown.

        'Create new communication VM...
        Dim CommunicationsViewModel As New CommunicationsViewModel(Me, Me, CommunicationMode) With
            {
                .SecureMessageTo = DisplayName,
                .Contact_ActivityJournalViewModelCollection = Contact_ActivityJournalViewModelCollection
            }
        CommunicationsViewModel.DefineStandardContactList()


        'Get contacts...
        Dim Contacts As List(Of ContactEmail)

        Select Case CommunicationMode
            Case CommunicationsViewModel.CommunicationModeEnum.Email
                ' For an individual, each of the contact's emails becomes a recipient. For an
                ' organisation, its own address is added and then the association addresses are
                ' added.
                If Individual = True Then

                    'Single individual (i.e. this contact) - so no association should be loaded - get best email...
                    Contacts = Await GetContactEmailsAsync()

                    For Each Contact As ContactEmail In Contacts
                        ' Recipients are de-duplicated by email. For example, emails a, b, a give
                        ' two recipients: a alone leaves Normal mode, adding b switches to List
                        ' mode, and the second a is skipped.
                        If CommunicationsViewModel.Recipients.Any(Function(r) r.Email = Contact.Email) = False Then
                            ' Individual is True on this path, so every recipient is flagged as
                            ' individual and carries this contact's IDs; ContactName is taken from
                            ' the email entry's LastName.
                            Dim Recipient As New CommunicationInfoViewModel With
                                {
                                    .ZendevioID = ZendevioContactID,
                                    .ContactID = ContactID,
                                    .Recipient = Contact.Recipient,
                                    .Email = Contact.Email,
                                    .Individual = Individual,
                                    .Title = Contact.Title,
                                    .FirstName = Contact.FirstName,
                                    .ContactName = Contact.LastName,
                                    .IsSelected = Contact.Include,
                                    .ParentCommunicationsViewModel = CommunicationsViewModel
                                }
                            CommunicationsViewModel.Recipients.Add(Recipient)
                            If CommunicationsViewModel.Recipients.Count > 1 Then
                                'For more than one recipient, define list mode...
                                CommunicationsViewModel.RecipientMode = CommunicationsViewModel.RecipientModeEnum.List
                                CommunicationsViewModel.ShowAddContactButton = True
                                ' The first recipient is always selected here, even when its
                                ' Include flag was False, and focus moves from the body to the
                                ' recipient list.
                                CommunicationsViewModel.Recipients(0).IsSelected = True
                                CommunicationsViewModel.BodyIsSelected = False
                                CommunicationsViewModel.ListIsSelected = True
                            Else
                                CommunicationsViewModel.RecipientMode = CommunicationsViewModel.RecipientModeEnum.Normal
                                CommunicationsViewModel.Recipients(0).IsSelected = True
                            End If
                        End If
                    Next

                    CommunicationsViewModel.ToolbarCoordinator.RefreshToolbarInline()

                Else
                    ' A Nothing email equals "" in VB, so a contact without an address is skipped
                    ' as well.
                    If Email <> "" Then
                        'Add this contact...
                        Dim Recipient As New CommunicationInfoViewModel With
                            {
                                .ContactID = ContactID,
                                .Email = Email,
                                .Individual = False,
                                .FirstName = FirstName,
                                .IsSelected = True,
                                .ContactName = ContactName,
                                .ParentCommunicationsViewModel = CommunicationsViewModel
                            }
                        CommunicationsViewModel.Recipients.Add(Recipient)
                    End If

                    'Orgranisation, load all association
                    ' - might include the contact position if specific contact persons are not selected...
                    If ContactAssociationViewModelCollection IsNot Nothing Then
                        Await ContactAssociationViewModelCollection.GetAssociationCommunicationInfoAsync(CommunicationsViewModel, CommunicationMode)
                    End If

                End If

                CommunicationsViewModel.ToolbarCoordinator.RefreshToolbarInline()

                ' Only the first parent found on its schedule view, checked centre, then school,
                ' then teacher, adds the schedule to the email. This runs for both individual and
                ' organisation contacts.
                If CentreViewModel IsNot Nothing AndAlso CentreViewModel.IsParentOnScheduleView Then
                    CentreViewModel.ActivityPlanViewModelCollection.DefineScheduleEmail(CommunicationsViewModel)
                ElseIf SchoolViewModel IsNot Nothing AndAlso SchoolViewModel.IsParentOnScheduleView Then
                    SchoolViewModel.ActivityPlanViewModelCollection.DefineScheduleEmail(CommunicationsViewModel)
                ElseIf TeacherViewModel IsNot Nothing AndAlso TeacherViewModel.IsParentOnScheduleView Then
                    TeacherViewModel.ActivityPlanViewModelCollection.DefineScheduleEmail(CommunicationsViewModel)
                End If


            Case CommunicationsViewModel.CommunicationModeEnum.SMS

                ' An individual gets exactly one recipient built by GetCommunicationInfo, with no
                ' duplicate check. An organisation relies wholly on its associations.
                If Individual Then
                    'Make sure that a mobile number can be defined...
                    CommunicationsViewModel.Recipients.Add(GetCommunicationInfo(CommunicationsViewModel))

                Else
                    'Orgranisation, load all association
                    ' - might include the contact position if specific contact persons are not selected...
                    If ContactAssociationViewModelCollection IsNot Nothing Then
                        Await ContactAssociationViewModelCollection.GetAssociationCommunicationInfoAsync(CommunicationsViewModel, CommunicationMode)
                    End If
                End If

                'Now use selected recipients for the SMS message...
                CommunicationsViewModel.RaisePropertyChanged("SelectedSMSRecipients")

            ' Every other mode sends to a single recipient from GetCommunicationInfo, whether or
            ' not the contact is an individual.
            Case Else
                'Just send one...
                Dim Recipient As CommunicationInfoViewModel = GetCommunicationInfo(CommunicationsViewModel)
                CommunicationsViewModel.Recipients.Add(Recipient)
        End Select


        ' The view model is handed over only after its recipient list is complete.
        CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).ProcessCommunication(CommunicationsViewModel)

        CommunicationsViewModel.RaisePropertyChanged("SelectedMailRecipients")

    End Function

#End Region

#Region "	RELATIONSHIP CONTEXT FUNCTIONALITY"
    ''' <summary>
    ''' Loads the associations only while the collection is Nothing, so repeated calls cost nothing
    ''' once loaded. The collection is assigned before the fetch is awaited, so a second call made
    ''' during that await sees it as non-Nothing and returns at once. Success or an existing
    ''' collection yields a new ServerReplyContext; a failure yields the converted server reply.
    ''' </summary>
    Public Async Function LoadContactAssociationLookupsAsync() As Task(Of ServerReplyContext)

        If ContactAssociationViewModelCollection Is Nothing Then

            ' The toolbar scope is disposed when the Using block ends, including on the early
            ' returns after a failed fetch.
            Using ToolbarCoordinator.BeginScope()

                If Individual = True Then
                    ' For an individual the collection is typed Child and filled from the parent
                    ' lookup items of this ID. The organisation branch mirrors this with Parent
                    ' and the child lookup items.
                    ContactAssociationViewModelCollection = New ContactAssociationViewModelCollection(Me, Me, False) With
                    {
                        .ComplexViewModel = False,
                        .ContactAssociationType = ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Child
                    }
                    Dim ServerReply As ServerReplyContext = Await ContactAssociationViewModelCollection.GetParentContactLookupItemsAsync(ID)
                    If ServerReply.Success = False Then
                        ' Clearing the collection makes the next call try the fetch again instead
                        ' of keeping a half-loaded list.
                        ContactAssociationViewModelCollection = Nothing
                        DisplayErrorMessage("Get Associations", ServerReply.ErrorContext)
                        Return ServerReply.ToServerReplyContext
                    End If
                    RaisePropertyChanged("ContactAssociationViewModelCollection")

                    ' Each filtered row's contact lookup is awaited one by one before its email
                    ' properties are raised, so bindings read loaded values.
                    For Each Assoc In ContactAssociationViewModelCollection.VmFilteredList
                        Await Assoc.EnsureContactID_ContactLKLoadedAsync()
                        Assoc.RaisePropertyChanged("ContactID_WorkEmail")
                        Assoc.RaisePropertyChanged("WorkEmailVisible")
                    Next

                Else
                    ContactAssociationViewModelCollection = New ContactAssociationViewModelCollection(Me, Me, False) With
                    {
                        .ComplexViewModel = False,
                        .ContactAssociationType = ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent
                    }
                    Dim ServerReply As ServerReplyContext = Await ContactAssociationViewModelCollection.GetChildContactLookupItemsAsync(ID)
                    If ServerReply.Success = False Then
                        ContactAssociationViewModelCollection = Nothing
                        DisplayErrorMessage("Get Associations", ServerReply.ErrorContext)
                        Return ServerReply.ToServerReplyContext
                    End If
                    RaisePropertyChanged("ContactAssociationViewModelCollection")

                    ' Organisation rows show the child side, so its email, work email and mobile
                    ' values and their visibility flags are refreshed.
                    For Each Assoc In ContactAssociationViewModelCollection.VmFilteredList
                        Await Assoc.EnsureChildContactID_ContactLKLoadedAsync()
                        Assoc.RaisePropertyChanged("ChildContactID_Email")
                        Assoc.RaisePropertyChanged("ChildContactID_WorkEmail")
                        Assoc.RaisePropertyChanged("ChildContactID_Mobile1")
                        Assoc.RaisePropertyChanged("ChildEmailVisible")
                        Assoc.RaisePropertyChanged("ChildWorkEmailVisible")
                        Assoc.RaisePropertyChanged("ChildMobileVisible")
                    Next

                End If

                'Load lookups...
                Await ContactAssociationViewModelCollection.LoadLookupsAsync()

                ' The selection handler is attached only after the lookups have loaded.
                ContactAssociationViewModelCollection.SelectedAction = AddressOf ResolveAssociatedContactAction
                If ContactDisplayMode = ContactDisplayModeEnum.EditMode AndAlso ContactAssociationViewModelCollection IsNot Nothing Then
                    ' The background task is started but not awaited, so this method returns
                    ' before those rows are resolved.
                    Task.Run(AddressOf ResolveAssociatedProfileImageAsync)
                End If

                ToolbarCoordinator.RequestToolbarRefresh()

            End Using

        End If

        Return New ServerReplyContext

    End Function

    Private Async Function LoadContactRelatedPupilLookupsAsync() As Task(Of ServerReplyContext)

        ' Like the association load, this fetches only while the collection is Nothing; a failed
        ' fetch clears it, so the next call tries again. A new ServerReplyContext is returned when
        ' the collection already exists or the fetch succeeds.
        If Contact_SelectRelatedPupilsViewModelCollection Is Nothing Then
            ' Assigned before the await, as in the association load, so an overlapping call finds
            ' it non-Nothing and skips the fetch.
            Contact_SelectRelatedPupilsViewModelCollection = New Contact_SelectRelatedPupilsViewModelCollection(Me, Me)
            Dim ServerReply As ServerReplyContext = Await Contact_SelectRelatedPupilsViewModelCollection.GetItemsLookupAsync(ID)
            If ServerReply.Success = False Then
                Contact_SelectRelatedPupilsViewModelCollection = Nothing
                DisplayErrorMessage("Get Related Pupils", ServerReply.ErrorContext)
                Return ServerReply
            End If
            RaisePropertyChanged("Contact_SelectRelatedPupilsViewModelCollection")
        End If

        Return New ServerReplyContext

    End Function

#End Region

#Region "Associations"

    ''' <summary>
    ''' The association picked in the list shows its contact: the lookup of the side that is not
    ''' this contact is read.
    ''' </summary>
    Private Async Sub ResolveAssociatedContactAction(ContactAssociationViewModel As ContactAssociationViewModel)
        If ContactAssociationViewModel Is Nothing Then Return
        ' Being an Async Sub, the handler returns to the list at its first await and the lookup
        ' finishes afterward; the caller cannot await it.
        If Individual Then
            Await ContactAssociationViewModel.EnsureContactID_ContactLKLoadedAsync()
        Else
            Await ContactAssociationViewModel.EnsureChildContactID_ContactLKLoadedAsync()
        End If
    End Sub

    ''' <summary>
    ''' Reads the associated contacts' details (name, email, Zendevio link) of every association row,
    ''' for the rows shown while the card is edited.
    ''' </summary>
    Private Async Function ResolveAssociatedProfileImageAsync() As Task
        ' ToList iterates a copy of all rows (VmList, not the filtered list), so changes to the
        ' collection during the awaits do not disturb the loop. Both sides of each row are loaded
        ' whatever Individual is.
        For Each Association As ContactAssociationViewModel In ContactAssociationViewModelCollection.VmList.ToList
            Await Association.EnsureContactID_ContactLKLoadedAsync()
            Await Association.EnsureChildContactID_ContactLKLoadedAsync()
        Next
    End Function

#End Region

End Class
