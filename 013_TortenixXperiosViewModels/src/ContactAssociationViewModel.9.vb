' Loads the job role and persona lookup lists once per instance. It resolves the child contact and
' contact lookup entries before the base data load runs. It also sends an organisation invite for
' one extra command before passing every command to the base handler. LoadLookupsAsync sets
' LookupsLoaded before its first await, so any later call skips the fetch, but every call still
' awaits LoadLookupsCompletedAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Ensure Lookups are not loaded again
        If Not LookupsLoaded Then
            ' Because the flag is set first, a call that starts while the fetch is still running
            ' also skips loading, and a failed fetch is never retried.
            LookupsLoaded = True

            ' Load Lookups

            ' LoadLookup JobRole
            Dim JobRoleProxy As New JobRoleProxy(UseMaster, False)
            Dim JobRoleListReply = Await JobRoleProxy.JobRoleLookupAsync("").ConfigureAwait(False)

            Dim JobRoleList As New List(Of LKJobRoleViewModel)
            ' If JobRolelookup fetched successfully then extract details and add to JobRole
            If JobRoleListReply.Success Then
                For Each JobRoleItem In JobRoleListReply.ModelList
                    ' insert JobRole into collection
                    JobRoleList.Add(New LKJobRoleViewModel With {
                        .LKJobRoleModel = JobRoleItem
                    })
                Next
                JobRoleLK = JobRoleList
            Else
                ' A failed reply installs an empty list rather than leaving the previous value, so
                ' bound views see no items.
                JobRoleLK = New List(Of LKJobRoleViewModel)
            End If
            ' The available list and display name are recomputed from JobRoleLK, so views are told
            ' to read them again.
            RaisePropertyChanged(NameOf(AvailableJobRoleLK))
            RaisePropertyChanged("JobRole_DisplayName")

            ' LoadLookup Persona
            Dim PersonaProxy As New PersonaProxy(UseMaster, False)
            Dim PersonaListReply = Await PersonaProxy.PersonaLookupAsync("").ConfigureAwait(False)

            Dim PersonaList As New List(Of LKPersonaViewModel)
            ' If Personalookup fetched successfully then extract details and add to Persona
            If PersonaListReply.Success Then
                For Each PersonaItem In PersonaListReply.ModelList
                    ' insert Persona into collection
                    PersonaList.Add(New LKPersonaViewModel With {
                        .LKPersonaModel = PersonaItem
                    })
                Next
                PersonaLK = PersonaList
            Else
                PersonaLK = New List(Of LKPersonaViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailablePersonaLK))
            RaisePropertyChanged("Persona_DisplayName")
        End If

        ' This runs whether or not lookups were loaded on this call, and the result is True even
        ' when both replies failed.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

    Public Async Function EnsureChildContactID_ContactLKLoadedAsync() As Task
        ' The child contact's lookup entry is read once per key; a failed read leaves it empty.
        If ChildContactID_ContactLK Is Nothing OrElse ChildContactID_ContactLK.ID <> ChildContactID Then
            Dim Reply = Await New ContactProxy(Me.UseMaster).ContactLookupItemAsync(ChildContactID)
            If Reply.Success Then ChildContactID_ContactLK = New LKContactViewModel With {.LKContactModel = Reply.Model}
        End If
    End Function

    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task
        If ContactID_ContactLK Is Nothing OrElse ContactID_ContactLK.ID <> ContactID Then
            Dim Reply = Await New ContactProxy(Me.UseMaster).ContactLookupItemAsync(ContactID)
            ' A failed read keeps the old entry with its stale ID, so the next call tries again.
            If Reply.Success Then ContactID_ContactLK = New LKContactViewModel With {.LKContactModel = Reply.Model}
        End If
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Await EnsureChildContactID_ContactLKLoadedAsync()
        ' The child contact entry is read before the contact entry, and both reads finish before
        ' the base load starts.
        Await EnsureContactID_ContactLKLoadedAsync()

        Return Await MyBase.InitialiseDataloadAsync()
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of Core.CommandReplyContext)
        ' Check if CMD is a special INJEST Command
        Select Case CStr(Param)
            Case "ZendevioInvite"
                If Email <> "" Then
                    ' The root of the parent collection is cast to ContactViewModel, and its
                    ' display name heads the invite.
                    Dim pvm As ContactViewModel = ParentCollection.RootViewModel
                    Await pvm.ZendevioAccessViewModel.SendOrgInviteAsync(pvm.DisplayName, Me)
                End If
        End Select

        ' Every command reaches the base handler, including ZendevioInvite after its invite is
        ' sent.
        Return Await MyBase.ProcessCommandAsync(Param)
    End Function
End Class
