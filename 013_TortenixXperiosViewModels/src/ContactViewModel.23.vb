' Gathers the email recipients for a contact and loads the contact's activity journal.
' GetContactEmailsAsync takes the contact's own addresses, and for pupils the addresses of up to
' two linked contacts, then adds the association addresses; each ContactEmail gets a Boolean flag.
' For a pupil it may first load the pupil, its dependants and the linked contacts, so the first
' call can await several loads. ProcessLoadJournalAsync loads the journal inside a toolbar scope,
' then marks it loaded and refreshes the toolbar.
Option Strict On
Option Explicit On
Imports Tortenix.Xperios.ActivityModel
Imports Tortenix.Xperios.Models


Partial Public Class ContactViewModel
    Implements Tortenix.Xperios.ViewModels.IActivityServiceViewModel


    Private Async Function GetContactEmailsAsync() As Task(Of List(Of ContactEmail))
        Dim xResult As New List(Of ContactEmail)
        'Main contact email
        If Me.SelectedTabIndex = 5 OrElse (Me.ContactCategory And 32) = 32 Then
            If Me.WorkEmail <> "" Then
                xResult.Add(New ContactEmail(Me.WorkEmail, True, Me.Title, Me.FirstName, Me.LastName, Me.ContactID))
            ElseIf Me.Email <> "" Then
                xResult.Add(New ContactEmail(Me.Email, False, Me.Title, Me.FirstName, Me.LastName, Me.ContactID))
            End If
        End If

        'Pupils have sub contacts
        If Me.SelectedTabIndex = 7 OrElse (Me.ContactCategory And 512) = 512 Then
            ' A missing ItemModel means the pupil is not loaded yet; the pupil and dependants load
            ' first so the contact IDs exist before their lookups are ensured, and Contact2 is
            ' ensured only when present.
            If Me.PupilViewModel.ItemModel Is Nothing Then
                Await Me.LoadPupilAsync()
                Await Me.LoadActivityDependantsAsync()

                Await Me.PupilViewModel.EnsureContact1ID_ContactLKLoadedAsync()
                If Me.PupilViewModel.Contact2ID IsNot Nothing Then
                    Await Me.PupilViewModel.EnsureContact2ID_ContactLKLoadedAsync()
                End If
            End If

            ' For an adult pupil the contact's own address is flagged True; otherwise Contact1 is
            ' True, Contact2 follows its IncludeInCorrespondence setting and the own address comes
            ' last as False.
            If Me.PupilViewModel.Adult Then
                If Me.Email <> "" Then
                    xResult.Add(New ContactEmail(Me.Email, True, Me.Title, Me.FirstName, Me.LastName, Me.ContactID))
                End If
                If Me.PupilViewModel.Contact1ID IsNot Nothing AndAlso Me.PupilViewModel.Contact1ID_Email <> "" Then
                    xResult.Add(New ContactEmail(Me.PupilViewModel.Contact1ID_Email, False, Me.PupilViewModel.Contact1ID_Title, Me.PupilViewModel.Contact1ID_FirstName, Me.PupilViewModel.Contact1ID_LastName, Me.PupilViewModel.Contact1ID.Value))
                End If
                If Me.PupilViewModel.Contact2ID IsNot Nothing AndAlso Me.PupilViewModel.Contact2ID_Email <> "" Then
                    xResult.Add(New ContactEmail(Me.PupilViewModel.Contact2ID_Email, False, Me.PupilViewModel.Contact2ID_Title, Me.PupilViewModel.Contact2ID_FirstName, Me.PupilViewModel.Contact2ID_LastName, Me.PupilViewModel.Contact2ID.Value))
                End If
            Else
                If Me.PupilViewModel.Contact1ID IsNot Nothing AndAlso Me.PupilViewModel.Contact1ID_Email <> "" Then
                    xResult.Add(New ContactEmail(Me.PupilViewModel.Contact1ID_Email, True, Me.PupilViewModel.Contact1ID_Title, Me.PupilViewModel.Contact1ID_FirstName, Me.PupilViewModel.Contact1ID_LastName, Me.PupilViewModel.Contact1ID.Value))
                End If
                If Me.PupilViewModel.Contact2ID IsNot Nothing AndAlso Me.PupilViewModel.Contact2ID_Email <> "" Then
                    xResult.Add(New ContactEmail(Me.PupilViewModel.Contact2ID_Email, Me.PupilViewModel.Contact2IncludeInCorrespondence, Me.PupilViewModel.Contact2ID_Title, Me.PupilViewModel.Contact2ID_FirstName, Me.PupilViewModel.Contact2ID_LastName, Me.PupilViewModel.Contact2ID.Value))
                End If
                If Me.Email <> "" Then
                    xResult.Add(New ContactEmail(Me.Email, False, Me.Title, Me.FirstName, Me.LastName, Me.ContactID))
                End If
            End If
        End If

        'If still no email mark this as available 
        If xResult.Count = 0 AndAlso Me.Email <> "" Then
            xResult.Add(New ContactEmail(Me.Email, True, Me.Title, Me.FirstName, Me.LastName, Me.ContactID))
        End If

        'association emails
        If Me.ContactAssociationViewModelCollection IsNot Nothing AndAlso Me.ContactAssociationViewModelCollection.VmFilteredList.Count > 0 Then
            ' The association's contact name fills the last-name slot, and entries without an
            ' email are skipped.
            For Each xViewModel As ContactAssociationViewModel In Me.ContactAssociationViewModelCollection.VmFilteredList
                If xViewModel.Email <> "" Then
                    xResult.Add(New ContactEmail(xViewModel.Email, False, "", "", xViewModel.ContactID_ContactName, xViewModel.ContactID))
                End If
            Next
        End If

        Return xResult
    End Function

    Protected Friend Async Function ProcessLoadJournalAsync(ContactID As Guid) As Task
        ' If either load throws, the scope still closes but ActivityJournalLoaded stays False and
        ' no refresh is requested.
        Using Me.ToolbarCoordinator.BeginScope()
            Await Me.Contact_ActivityJournalViewModelCollection.InitialiseDataloadAsync()
            Await Me.Contact_ActivityJournalViewModelCollection.InitialLoadForContactIDAsync(ContactID)
            Me.ActivityJournalLoaded = True
            Me.ToolbarCoordinator.RequestToolbarRefresh()
        End Using
    End Function

End Class
