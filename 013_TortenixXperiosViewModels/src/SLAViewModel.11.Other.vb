Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Enums
Imports Tortenix.Xperios.DataProxy
#If NET5_0_OR_GREATER Then
Imports Tortenix.Xperios.Client
#End If
Imports System.Threading.Tasks

Partial Public Class SLAViewModel

    ''' <summary>
    ''' Completes only when the Async variant finishes, and its exceptions reach the caller through
    ''' this task.
    ''' </summary>
    Private Async Function EnsureContactID_ContactLKLoaded() As Task
        Await EnsureContactID_ContactLKLoadedAsync()
    End Function
    ''' <summary>
    ''' Same await-through pattern, for the signatory's contact list.
    ''' </summary>
    Private Async Function EnsureSignedBy_ContactLKLoaded() As Task
        Await EnsureSignedBy_ContactLKLoadedAsync()
    End Function

End Class
