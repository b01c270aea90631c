' Adds four async loaders to the group member collection, each fetching group member models
' filtered by one Guid key (additional information form, pupil, remission or subject) through a
' new GroupMemberProxy. Each hands the server reply and ClearList to LoadListAsync, then loads
' lookups unless the collection is a dependency view model, and returns the reply to the caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModelCollection

#Region "Friend Methods"
    Public Async Function GetItemsByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        ' UseMaster is passed through to the proxy, and the second proxy argument is always False
        ' in these loaders.
        Dim oResponse = Await New GroupMemberProxy(Me.UseMaster, False).GetGroupMemberModelListByAdditionalInformationFormAsync(AdditionalInformationForm)

        ' This is awaited before lookups are requested, so the list load finishes first.
        Await Me.LoadListAsync(oResponse, ClearList)

        'Load Lookups
        If (Me.IsDependancyViewModel = False) Then
            ' Dependency view models skip this step, which leaves LookupsLoaded at its earlier
            ' value.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return oResponse
    End Function

    Public Async Function GetItemsByPupilIDAsync(ByVal PupilID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim oResponse = Await New GroupMemberProxy(Me.UseMaster, False).GetGroupMemberModelListByPupilIDAsync(PupilID)

        Await Me.LoadListAsync(oResponse, ClearList)

        'Load Lookups
        If (Me.IsDependancyViewModel = False) Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return oResponse
    End Function

    Public Async Function GetItemsByRemissionAsync(ByVal Remission As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim oResponse = Await New GroupMemberProxy(Me.UseMaster, False).GetGroupMemberModelListByRemissionAsync(Remission)

        Await Me.LoadListAsync(oResponse, ClearList)

        'Load Lookups
        If (Me.IsDependancyViewModel = False) Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return oResponse
    End Function

    Public Async Function GetItemsBySubjectAsync(ByVal Subject As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim oResponse = Await New GroupMemberProxy(Me.UseMaster, False).GetGroupMemberModelListBySubjectAsync(Subject)

        Await Me.LoadListAsync(oResponse, ClearList)

        'Load Lookups
        If (Me.IsDependancyViewModel = False) Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        ' The reply is returned whether or not lookups were loaded.
        Return oResponse
    End Function

#End Region


End Class
