' Sends the record card's discount code changes to the sync store through the proxy, choosing the
' call from ItemModel's state: added or modified records are copied into a sync model and updated,
' while deleted records are deleted by ID. The first overload also keeps a lookup collection in
' step, fetching the saved lookup item after an update and adding or replacing its entry, or
' removing the entry on delete. The second overload makes only the sync calls. When the record is
' unchanged, neither overload calls the proxy.
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class DiscountCodeViewModel
        Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.DiscountCodeModel)

#Region "LK related"

    ''' <summary>
    ''' Lookup work is skipped when the collection argument is Nothing, but the sync update or
    ''' delete still runs.
    ''' </summary>
    Public Async Function UpdateLKData(DiscountCodeProxy As DiscountCodeProxy, LKDiscountCodeViewModelCollection As LKDiscountCodeViewModelCollection) As Task
        ' Covers both new and edited records; the lookup step below tells them apart with
        ' WasAdded.
        If ItemModel.WasAddedOrModified() Then
            Dim sitem As syncDiscountCodeModel
            sitem = New syncDiscountCodeModel
            sitem.DiscountCodeID = DiscountCodeID
            sitem.DiscountCode = DiscountCode
            sitem.DiscountCodeDsc = DiscountCodeDsc
            sitem.DiscountCodeType = DiscountCodeType
            sitem.DiscountCodeValue = DiscountCodeValue
            sitem.NoOfUses = NoOfUses
            sitem.NoUsed = NoUsed
            sitem.Email = Email
            sitem.ServiceType = ServiceType
            sitem.ActivitySection = ActivitySection
            sitem.ActivityLevel = ActivityLevel
            sitem.Audition = Audition
            sitem.ExamSession = ExamSession
            sitem.EventID = EventID
            sitem.Archive = Archive
            ' The lookup fetch comes after this awaited update, so it reads the item only once the
            ' update call has completed.
            Await DiscountCodeProxy.UpdateDiscountCodeToSyncAsync(True, sitem, False)
            If Not LKDiscountCodeViewModelCollection Is Nothing Then
                Dim reply As ServerLKModelReplyContext(Of LKDiscountCodeModel)
                ' If the reply fails or carries no model, the collection is left as it is.
                reply = Await DiscountCodeProxy.DiscountCodeLookupItemAsync(DiscountCodeID, False)
                If reply.Success Then
                    If Not reply.Model Is Nothing Then
                        Dim mlk As LKDiscountCodeModel
                        mlk = reply.Model
                        ' New records get a fresh lookup view model appended. Edited records have
                        ' their model replaced on the entry whose ID matches. If no entry matches,
                        ' nothing is added.
                        If ItemModel.WasAdded() Then
                            If Not LKDiscountCodeViewModelCollection.vmLK Is Nothing Then
                                LKDiscountCodeViewModelCollection.vmLK.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = mlk})
                            End If
                        Else
                            Dim vmlk As LKDiscountCodeViewModel
                            vmlk = LKDiscountCodeViewModelCollection.vmLK.Where(Function(x) x.ID = mlk.DiscountCodeID).FirstOrDefault
                            If Not vmlk Is Nothing Then
                                vmlk.LKDiscountCodeModel = mlk
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted() Then
            Dim vmlk As LKDiscountCodeViewModel
            vmlk = Nothing
            If Not LKDiscountCodeViewModelCollection Is Nothing Then
                ' Only the first entry with a matching ID is removed.
                vmlk = LKDiscountCodeViewModelCollection.vmLK.Where(Function(x) x.ID = DiscountCodeID).FirstOrDefault
                If Not vmlk Is Nothing Then
                    Dim mlkr As LKDiscountCodeModel
                    mlkr = vmlk.LKDiscountCodeModel
                    LKDiscountCodeViewModelCollection.vmLK.Remove(vmlk)
                End If
            End If
            ' The sync delete runs after the local removal and regardless of whether an entry was
            ' found.
            Await DiscountCodeProxy.DeleteDiscountCodeToSyncAsync(True, DiscountCodeID, False)
        End If
    End Function


    ''' <summary>
    ''' Same state-driven update or delete as the overload above, for callers that hold no lookup
    ''' collection.
    ''' </summary>
    Public Async Function UpdateLKData(DiscountCodeProxy As DiscountCodeProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim sitem As syncDiscountCodeModel
            sitem = New syncDiscountCodeModel
            sitem.DiscountCodeID = DiscountCodeID
            sitem.DiscountCode = DiscountCode
            sitem.DiscountCodeDsc = DiscountCodeDsc
            sitem.DiscountCodeType = DiscountCodeType
            sitem.DiscountCodeValue = DiscountCodeValue
            sitem.NoOfUses = NoOfUses
            sitem.NoUsed = NoUsed
            sitem.Email = Email
            sitem.ServiceType = ServiceType
            sitem.ActivitySection = ActivitySection
            sitem.ActivityLevel = ActivityLevel
            sitem.Audition = Audition
            sitem.ExamSession = ExamSession
            sitem.EventID = EventID
            sitem.Archive = Archive
            Await DiscountCodeProxy.UpdateDiscountCodeToSyncAsync(True, sitem, False)
        ElseIf ItemModel.WasDeleted() Then
            Await DiscountCodeProxy.DeleteDiscountCodeToSyncAsync(True, DiscountCodeID, False)
        End If
    End Function

#End Region

End Class
