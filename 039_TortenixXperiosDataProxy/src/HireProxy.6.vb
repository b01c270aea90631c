' Exposes hire sync and lookup calls that all delegate to shared generic helpers: paging changed
' hire records since a sync time, flagging hires as synced, and listing pupil summaries for one
' hire.
Option Explicit On
Option Strict On


Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class HireProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Filters are passed through unchanged; "Hire" selects the resource the generic sync fetch
    ''' reads.
    ''' </summary>
    Public Async Function GetHireToSyncAsync(LastSyncDateTime As Date,
                                                     Offset As Integer,
                                                     Take As Integer,
                                                     CustomerID As System.Guid,
                                                     Owner As Guid,
                                                     SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of HireModel))

        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Dim Result As ServerLKModelListReplyContext(Of HireModel) = Await Me.GetToSyncAsync(Of HireModel)("Hire", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
        Return Result

    End Function

    Public Async Function UpdateHireToSyncAsync(RecordInSync As Boolean, HireModel As HireModel) As Task(Of ServerReplyContext)
        ' Wrapping the single model in a one-item list reuses the batch update path.
        Return Await Me.UpdateHireListToSyncAsync(RecordInSync, New List(Of HireModel) From {HireModel}).ConfigureAwait(False)
    End Function

    Public Async Function SelectPupilSummaryAsync(HireID As Guid) As Task(Of ServerModelListReplyContext(Of Hire_SelectPupilSummaryModel))
        ' The Guid is formatted in its default hyphenated form as the HireID query value.
        Dim Parameter As String = String.Format("HireID={0}", HireID)
        Return Await Me.GetModelListAsync(Of Hire_SelectPupilSummaryModel)("Hire/SelectPupilSummary", Parameter).ConfigureAwait(False)
    End Function

End Class
