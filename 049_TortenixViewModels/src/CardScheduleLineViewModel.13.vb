' Loads, saves and syncs one card schedule line record through CardScheduleLineProxy. GetItem
' fetches the record by ID only when UpdateRequired is set, and it turns a successful reply that
' has no model into a not-found failure. Save runs client checks, server-side pre-save code, the
' update call and post-save code in order, stopping at the first failure. Only after all of these
' succeed does it push the saved values to the LK sync store. The CardSchedule lookup is fetched
' on demand and cached until the schedule ID changes.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Partial Public Class CardScheduleLineViewModel
    Inherits ListModifyItemBaseViewModel

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        'handle scenario where we have not retrieved listing that has our candidate data
        'so we retrieve data directly based on our own ID property
        If Me.UpdateRequired Then
            ' Only an item with no ParentCollection loads its own lookups before the fetch.
            If Me.ParentCollection Is Nothing Then
                Me.LookupsLoaded = Await Me.LoadLookups()
            End If
            Me.BeforeGetItem()
            Dim CardScheduleLineProxy As New CardScheduleLineProxy
            Dim result = Await CardScheduleLineProxy.GetCardScheduleLineAsync(Me.ID, False)
            If result.Success Then
                ' A successful reply with a Nothing model means no row matched Me.ID, so it is
                ' rewritten as a failure carrying a not-found error.
                If result.Model Is Nothing Then
                    result.ResultInformation = ""
                    result.Success = False
                    result.ErrorContext = New ErrorContext(String.Format("CardScheduleLine with ID {0} not found", Me.ID), "", "")
                    Return result.ToServerReplyContext
                End If
                Me.ItemModel = result.Model
                Me.LoadLinkedTables()
                Me.AfterGetItem()
                Me.RaisePropertyChanged("")
                ' Modified is cleared after the model is loaded and the change notification is
                ' raised, so loading the data does not count as a user edit.
                Me.Modified = False
            End If
            Return result.ToServerReplyContext
        End If
        ' When no update is required, an empty ServerReplyContext is returned and the server is
        ' not called.
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        'Validate user entry client-side
        Dim result = Me.OKToSave()
        ' Each stage replaces result, so the caller receives the reply of the first failing stage
        ' or, if all pass, the reply of AfterUpdateUserCode.
        If result.Success Then
            'validate user entry server-side
            result = Await Me.BeforeUpdateUserCode()
            If result.Success Then
                'save changed values to server
                Dim CardScheduleLineProxy As New CardScheduleLineProxy
                result = Await CardScheduleLineProxy.UpdateCardScheduleLineAsync(Me.ItemModel, False)
                If result.Success Then
                    'handle post-save tasks
                    result = Await Me.AfterUpdateUserCode()
                    If result.Success Then
                        Me.Modified = False
                        ' The LK sync runs only after the update and post-save code both succeed,
                        ' and after Modified has been cleared.
                        Await Me.UpdateLKData(CardScheduleLineProxy)
                    End If
                End If
            End If
        End If
        Return result
    End Function

    Public Async Function UpdateLKData(CardScheduleLineProxy As CardScheduleLineProxy) As Task
        ' Added or modified records send a full copy of their field values, deleted records send
        ' only the CardScheduleLine key, and any other state sends nothing. The sync calls'
        ' replies are not checked.
        If Me.ItemModel.WasAddedOrModified Then
            Dim syncMyModel = New syncCardScheduleLineModel With {
                .CardScheduleLine = Me.CardScheduleLine,
                .CardSchedule = Me.CardSchedule,
                .DueDate = Me.DueDate,
                .ScheduleDate = Me.ScheduleDate,
                .ProcessDate = Me.ProcessDate,
                .Amount = Me.Amount,
                .Status = Me.Status,
                .Notes = Me.Notes,
                .Attempts = Me.Attempts,
                .CardTransaction1 = Me.CardTransaction1,
                .CardTransaction2 = Me.CardTransaction2,
                .CardTransaction3 = Me.CardTransaction3,
                .CardTransaction4 = Me.CardTransaction4,
                .CardTransactionManual = Me.CardTransactionManual,
                .CardTransactionNoticeEmail = Me.CardTransactionNoticeEmail,
                .CardTransaction1FailedEmail = Me.CardTransaction1FailedEmail,
                .CardTransaction2FailedEmail = Me.CardTransaction2FailedEmail,
                .CardTransaction3FailedEmail = Me.CardTransaction3FailedEmail,
                .CardTransaction4FailedEmail = Me.CardTransaction4FailedEmail,
                .CardTransactionSuccessEmail = Me.CardTransactionSuccessEmail
            }
            'update LK data for use in changed column value lookups.
            Await CardScheduleLineProxy.UpdateCardScheduleLineToSyncAsync(True, syncMyModel, False)
        Else
            If Me.ItemModel.WasDeleted Then
                Await CardScheduleLineProxy.DeleteCardScheduleLineToSyncAsync(True, Me.CardScheduleLine, False)
            End If
        End If
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' This item has no lookups to fetch, so it reports success at once.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    Public Async Function EnsureCardSchedule_CardScheduleLKLoaded() As Task
        ' The cached lookup is reused while its ID matches CardSchedule. For example, a cache with
        ' ID 5 and CardSchedule 5 skips the call, but changing CardSchedule to 7 fetches again.
        If Me.m_CardSchedule_CardScheduleLK Is Nothing _
                OrElse Me.m_CardSchedule_CardScheduleLK.ID <> Me.CardSchedule Then
            'Use lookup proxy (LK)
            Dim CardScheduleProxy As New CardScheduleProxy
            'look up required Lookup value
            Dim result = Await CardScheduleProxy.CardScheduleLookupItemAsync(Me.CardSchedule, False)
            If result.Success = False Then
                ' On failure the error is shown and the previous cache entry is left in place.
                Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Lookup CardSchedule", result.ErrorContext, Nothing)
            Else
                Me.m_CardSchedule_CardScheduleLK = New LKCardScheduleViewModel With {.LKCardScheduleModel = result.Model}
                Me.RaisePropertyChanged("CardSchedule_CardScheduleLK")
                Me.RaisePropertyChanged("CardSchedule_DisplayName")
                Me.LookupPopulated("CardSchedule_CardScheduleLK")
            End If
        End If
    End Function

End Class
