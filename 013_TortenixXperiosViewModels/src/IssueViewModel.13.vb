' Fills the four issue lookup lists (area, classification, severity, team) the first time lookups
' are requested. Each list comes from its own proxy call, made one after another, and each
' returned model is wrapped in a matching lookup view model. A failed call leaves that list empty,
' and each list is followed by change notifications for its available list and display name.
' LoadLookupsCompletedAsync runs on every call, including calls that skip the load.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Lookups"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Me.LookupsLoaded = False Then
            ' The flag is set before the first await, so a repeat or overlapping call goes
            ' straight to LoadLookupsCompletedAsync without querying the proxies again.
            Me.LookupsLoaded = True

            ' ConfigureAwait(False) lets everything after this await, including the notifications,
            ' continue on a thread-pool thread rather than the caller's context.
            Dim msgIssueArea = Await New IssueAreaProxy(Me.UseMaster, False).IssueAreaLookupAsync("").ConfigureAwait(False)
            Dim vmListIssueArea As New List(Of LKIssueAreaViewModel)
            If msgIssueArea.Success = True Then
                For Each m In msgIssueArea.ModelList
                    vmListIssueArea.Add(New LKIssueAreaViewModel With {.LKIssueAreaModel = m})
                Next
                Me.IssueAreaLK = vmListIssueArea
            Else
                ' On failure the lookup becomes an empty list, not Nothing.
                Me.IssueAreaLK = New List(Of LKIssueAreaViewModel)
            End If
            ' Notifications come after the assignment so bindings read the new list.
            Me.RaisePropertyChanged("AvailableIssueAreaLK")
            Me.RaisePropertyChanged("IssueArea_DisplayName")

            ' Same pattern as the area lookup: fetch, wrap, fall back to empty, notify.
            Dim msgIssueClassification = Await New IssueClassificationProxy(Me.UseMaster, False).IssueClassificationLookupAsync("").ConfigureAwait(False)
            Dim vmListIssueClassification As New List(Of LKIssueClassificationViewModel)
            If msgIssueClassification.Success = True Then
                For Each m In msgIssueClassification.ModelList
                    vmListIssueClassification.Add(New LKIssueClassificationViewModel With {.LKIssueClassificationModel = m})
                Next
                Me.IssueClassificationLK = vmListIssueClassification
            Else
                Me.IssueClassificationLK = New List(Of LKIssueClassificationViewModel)
            End If
            Me.RaisePropertyChanged("AvailableIssueClassificationLK")
            Me.RaisePropertyChanged("IssueClassification_DisplayName")

            Dim msgIssueSeverity = Await New IssueSeverityProxy(Me.UseMaster, False).IssueSeverityLookupAsync("").ConfigureAwait(False)
            Dim vmListIssueSeverity As New List(Of LKIssueSeverityViewModel)
            If msgIssueSeverity.Success = True Then
                For Each m In msgIssueSeverity.ModelList
                    vmListIssueSeverity.Add(New LKIssueSeverityViewModel With {.LKIssueSeverityModel = m})
                Next
                Me.IssueSeverityLK = vmListIssueSeverity
            Else
                Me.IssueSeverityLK = New List(Of LKIssueSeverityViewModel)
            End If
            Me.RaisePropertyChanged("AvailableIssueSeverityLK")
            Me.RaisePropertyChanged("IssueSeverity_DisplayName")

            Dim msgIssueTeam = Await New IssueTeamProxy(Me.UseMaster, False).IssueTeamLookupAsync("").ConfigureAwait(False)
            Dim vmListIssueTeam As New List(Of LKIssueTeamViewModel)
            If msgIssueTeam.Success = True Then
                For Each m In msgIssueTeam.ModelList
                    vmListIssueTeam.Add(New LKIssueTeamViewModel With {.LKIssueTeamModel = m})
                Next
                Me.IssueTeamLK = vmListIssueTeam
            Else
                Me.IssueTeamLK = New List(Of LKIssueTeamViewModel)
            End If
            Me.RaisePropertyChanged("AvailableIssueTeamLK")
            Me.RaisePropertyChanged("IssueTeam_DisplayName")

        End If

        Await LoadLookupsCompletedAsync()
        ' Returns True even when a lookup failed; failure shows only as an empty list.
        Return True
    End Function


#Region "EnsureLoad Functions"


#End Region
#End Region

End Class
