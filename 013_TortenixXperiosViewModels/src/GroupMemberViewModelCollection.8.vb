' Loads group member models filtered by one Guid key into this collection, with one public method
' per filter field. Each method follows the same order: a new GroupMemberProxy built from
' UseMaster fetches the list, LoadListAsync fills the collection, and lookups load only when the
' collection is not a dependency view model. The reply context is then returned to the caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Partial Public Class GroupMemberViewModelCollection

#Region "Methods - Load>"

    ''' <summary>
    ''' ClearList defaults to False and is passed unchanged to LoadListAsync. The caller gets the
    ''' reply context back after the collection has already been filled.
    ''' </summary>
    Public Async Function GetItemsByAuditionApplicantAsync(ByVal AuditionApplicant As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of GroupMemberModel))

        ' A fresh proxy is created on every call, taking UseMaster from this collection. The Guid
        ' is forwarded as given, with no check here for Guid.Empty.
        Dim modelReplyContext As Core.ServerModelListReplyContext(Of GroupMemberModel) = Await New GroupMemberProxy(Me.UseMaster, False).GetGroupMemberModelListByAuditionApplicantAsync(AuditionApplicant)

        Await Me.LoadListAsync(modelReplyContext, ClearList)

        ' Lookups load after the list. When IsDependancyViewModel is True, LookupsLoaded keeps its
        ' previous value.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return modelReplyContext
    End Function

    Public Async Function GetItemsByInviteAuditionApplicantAsync(ByVal InviteAuditionApplicant As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of GroupMemberModel))

        Dim modelReplyContext As Core.ServerModelListReplyContext(Of GroupMemberModel) = Await New GroupMemberProxy(Me.UseMaster, False).GetGroupMemberModelListByInviteAuditionApplicantAsync(InviteAuditionApplicant)

        Await Me.LoadListAsync(modelReplyContext, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return modelReplyContext
    End Function

    Public Async Function GetItemsByBookerAsync(ByVal Booker As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of GroupMemberModel))

        Dim modelReplyContext As Core.ServerModelListReplyContext(Of GroupMemberModel) = Await New GroupMemberProxy(Me.UseMaster, False).GetGroupMemberModelListByBookerAsync(Booker)

        Await Me.LoadListAsync(modelReplyContext, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return modelReplyContext
    End Function

    ''' <summary>
    ''' Same sequence as the methods above, keyed by Bursary1.
    ''' </summary>
    Public Async Function GetItemsByBursary1Async(ByVal Bursary1 As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of GroupMemberModel))

        Dim modelReplyContext As Core.ServerModelListReplyContext(Of GroupMemberModel) = Await New GroupMemberProxy(Me.UseMaster, False).GetGroupMemberModelListByBursary1Async(Bursary1)

        Await Me.LoadListAsync(modelReplyContext, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return modelReplyContext
    End Function

#End Region

End Class
