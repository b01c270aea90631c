Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

    ''' <summary>
    ''' Get the item from the ServerbySession, if its not loaded already
    ''' Update the local (external layer) ExamSessionApplicant view model
    ''' </summary>
    ''' <param name="IncludeDependantsMask">Include ExamSessionApplicant_ANON, crap-huge!</param>
    Public Overloads Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext(0)
        Dim exSessApp = Await Serversession.ExamSessionApplicant_GetAsync(ItemModel.ID)
        ' When the server returns nothing, the reply carries NoContent. The lookup model, the
        ' LookupModelUpdated event and IsLoaded are all left untouched.
        If exSessApp Is Nothing Then
            reply.SetCode(System.Net.HttpStatusCode.NoContent, "ExamSessionApplicant Not Found")
            Return reply
        End If

        ' The lookup model is refreshed before the event is raised, so handlers read the new
        ' values.
        LKViewModel.LKExamSessionApplicantModel.UpdateFromModel(exSessApp)
        RaiseEvent LookupModelUpdated(LKViewModel.LKBaseModel, exSessApp)
        ' IsLoaded is set before any dependants are requested, so it stays True even if a
        ' dependant load below fails.
        IsLoaded = True

        ' And on the Integer mask is non-zero when the flag bit is set, which VB reads as True.
        ' The default mask of 0 loads no dependants. A mask combining both flags loads
        ' reservations first, then bus quotes.
        If IncludeDependantsMask And TortenixCoreEnums.ExamSessionApplicantDependantsEnum.ApplicantReservation_ANON Then
            reply.AddCommandResult(Await GetApplicantReservations_ANONAsync())
            ' The Boolean from TestReplyCode is not acted on here, so bus quotes are still
            ' requested after a failed reservations load, and the reply carries both results.
            reply.TestReplyCode()
        End If

        If IncludeDependantsMask And TortenixCoreEnums.ExamSessionApplicantDependantsEnum.BusQuote_ANON Then
            reply.AddCommandResult(Await GetBusQuotes_ANONAsync())
            reply.TestReplyCode()
        End If

        Return reply
    End Function


    '### GET ITEM
    ''' <summary>
    ''' Ensure the specified ID is in the local cache, then get the item.
    ''' </summary>
    ''' <param name="ID">Item to check cache and retreive</param>
    ''' <param name="IncludeDependantsMask">Include ExamSessionApplicant_ANON, crap-huge!</param>
    Public Overloads Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext(0)
        reply.AddCommandResult(Await ExamSessionApplicantCollection.EnsureExamSessionApplicantLoadedAsync(ID))
        ' Stops before the server fetch when TestReplyCode flags the cache-load result, so a
        ' failed ensure never overwrites the lookup model or sets IsLoaded.
        If reply.TestReplyCode() Then Return reply
        ' The inner overload fetches by ItemModel.ID, so the ID argument here only drives the
        ' cache check above.
        reply.AddCommandResult(Await GetItemAsync(IncludeDependantsMask))
        Return reply
    End Function

End Class
