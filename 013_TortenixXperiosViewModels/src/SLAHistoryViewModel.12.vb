' Loads one SLA history record from the server into the view model and writes it back, with hooks
' around each step. GetItemAsync checks whether a refresh is needed, loads lookups when there is
' no parent collection, and fetches the record through SLAHistoryProxy. It then stores the model,
' runs the linked-table and after-get steps, and clears Modified. SaveDataAsync runs the
' before-update code, the proxy update and the after-update code in order, and stops at the first
' failure.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class SLAHistoryViewModel
    Inherits ListModifyItemBaseViewModel


    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before the update check so that the later load steps see the requested mask.
        Me.IncludeDependantsMask = IncludeDependantsMask
        'refresh all data nearly always
        If Await Me.UpdateRequiredAsync() = False Then Return New ServerReplyContext

        'if server is blank, then load data after loading the server lookup
        '..we need to load servers as they are used by the client
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Me.BeforeGetItem()
        Dim result As ServerModelReplyContext(Of SLAHistoryModel) = Await New SLAHistoryProxy(Me.UseMaster, False).GetSLAHistoryModelAsync(ID)

        If result.Success Then
            ' A successful call with no model means the record no longer exists, so the reply is
            ' turned into a failure with an error context.
            If result.Model Is Nothing Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext(String.Format("SLAHistory with ID {0} not found", ID), "You will not be able to Edit or Modify this record as it is no longer available.", "")
                Return DirectCast(result, ServerReplyContext).ToServerReplyContext
            End If

            Me.ItemModel = result.Model

            'not ideal, but requires more thought
            Dim linkedTablesResult = Await Me.LoadLinkedTablesAsync()

            ' Modified is reset after this hook, so changes made while loading do not count as
            ' edits.
            Dim afterGetResult = Await Me.AfterGetItemAsync()

            'we're right up to date
            Me.Modified = False

        End If

        Return DirectCast(result, ServerReplyContext).ToServerReplyContext

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Completes at once with a new ServerReplyContext and makes no server call.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim result As ServerReplyContext

        result = Await Me.BeforeUpdateUserCodeAsync
        ' A failed before-update hook returns here, so the proxy update never runs.
        If result.Success = False Then
            Return result
        End If

        result = Await New SLAHistoryProxy(Me.UseMaster, False).UpdateSLAHistoryModelAsync(Me.ItemModel)
        If result.Success = False Then
            Return result
        End If

        result = Await Me.AfterUpdateUserCodeAsync
        ' Modified clears only if the after-update code also succeeds. If it fails, the model
        ' stays flagged even though the server already has the update.
        If result.Success = True Then
            Me.Modified = False
        End If

        Return result

    End Function

End Class
