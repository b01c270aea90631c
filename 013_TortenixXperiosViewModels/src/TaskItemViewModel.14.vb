' Loads the task's raised-by, relates-to and completed-by contact lookups by resolving each stored
' contact ID through the runtime's server data proxy. Each method awaits one lookup and writes
' only its own backing field.
Imports System
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Models

Partial Public Class TaskItemViewModel


    Public Async Function EnsureRaisedByContactID_ContactLKLoadedAsync() As Task
        Dim contactModel = Await ViewModelContext.Runtime.ServerDataProxy.ResolveContactLK_ByIDAsync(RaisedByContactID)
        ' If the lookup fails, the field is set to Nothing rather than left holding a previously
        ' loaded contact.
        If contactModel.IsSuccess Then
            _RaisedByContact_ContactLK = contactModel.Result
        Else
            _RaisedByContact_ContactLK = Nothing
        End If
    End Function

    Public Async Function EnsureRelatesToContactID_ContactLKLoadedAsync() As Task
        Dim contactModel = Await ViewModelContext.Runtime.ServerDataProxy.ResolveContactLK_ByIDAsync(_RelatesToContactID)
        If contactModel.IsSuccess Then
            _RelatesToContact_ContactLK = contactModel.Result
        Else
            _RelatesToContact_ContactLK = Nothing
        End If
    End Function

    Public Async Function EnsureCompletedByContactID_ContactLKLoadedAsync() As Task
        ' This follows the same pattern as the two methods above, keyed on the completed-by
        ' contact ID.
        Dim contactModel = Await ViewModelContext.Runtime.ServerDataProxy.ResolveContactLK_ByIDAsync(_CompletedByContactID)
        If contactModel.IsSuccess Then
            _CompletedByContact_ContactLK = contactModel.Result
        Else
            _CompletedByContact_ContactLK = Nothing
        End If
    End Function

End Class
