' Saves a teacher pay claim and loads the lookup lists its editor uses. SaveDataAsync runs a
' before-update step, the proxy update and an after-update step in order, and stops at the first
' reply that is not successful. Only when all three succeed does it clear Modified and pass the
' same proxy to UpdateLKDataAsync, which sends the change to the sync path. LoadLookupsAsync fills
' the pay scale, task result, teacher and teacher contract lookups once per instance and raises
' change notifications for each.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Public Methods"

    ''' <summary>
    ''' The caller gets the first failing reply, or the after-update reply when every step succeeds.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' If this fails, nothing reaches the server and Modified stays set.
        Dim ctx As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If Not ctx.Success Then Return ctx

        ' This proxy instance is handed on to UpdateLKDataAsync below.
        Dim proxy As New TeacherPayClaimProxy(UseMaster, False)
        ctx = Await proxy.UpdateTeacherPayClaimModelAsync(ItemModel)
        If Not ctx.Success Then Return ctx

        ctx = Await AfterUpdateUserCodeAsync()
        If Not ctx.Success Then Return ctx

        ' Cleared only after all three steps succeed, so a failed save leaves the item marked as
        ' modified.
        Modified = False
        ' This task returns no reply, so the caller sees only the after-update result.
        Await UpdateLKDataAsync(proxy)
        Return ctx

    End Function

    ''' <summary>
    ''' An added or modified item sends a full copy, a deleted item sends only its key, and any
    ''' other state sends nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TeacherPayClaimProxy As TeacherPayClaimProxy) As Task

        If ItemModel.WasAddedOrModified Then
            ' The sync copy is built field by field from this view model's properties. A field
            ' added to the model but not listed here will not reach the sync call.
            Await TeacherPayClaimProxy.UpdateTeacherPayClaimToSyncAsync(True, New TeacherPayClaimModel With {.TeacherPayClaim = TeacherPayClaim, .SourceType = SourceType, .SourceID = SourceID, .SessionNo = SessionNo, .Subject = Subject, .StartDateTime = StartDateTime, .TaskResult = TaskResult, .TeacherID = TeacherID, .PayClaimDate = PayClaimDate, .PayClaimProcessed = PayClaimProcessed, .TeacherContract = TeacherContract, .PaymentType = PaymentType, .TravelDistance = TravelDistance, .PayAmount = PayAmount, .TravelAmount = TravelAmount, .BackPay = BackPay, .PayScale = PayScale, .PayScalePoint = PayScalePoint, .Duration = Duration, .ActivityPlanYear = ActivityPlanYear, .DiaryID = DiaryID, .Income = Income})

        ElseIf ItemModel.WasDeleted Then
            ' A deletion needs only the TeacherPayClaim key.
            Await TeacherPayClaimProxy.DeleteTeacherPayClaimToSyncAsync(True, TeacherPayClaim)
        End If

    End Function

    ''' <summary>
    ''' Always returns True, even when some or all lookups failed.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not LookupsLoaded Then
            ' Set before any await, so a later call skips reloading. A lookup that failed is not
            ' retried and keeps its empty list.
            LookupsLoaded = True

            Dim proxy2 As New PayScaleProxy(UseMaster, False)
            Dim modelctx2 As ServerLKModelListReplyContext(Of LKPayScaleModel) = Await proxy2.PayScaleLookupAsync("").ConfigureAwait(False)
            Dim modelvmlist2 As New List(Of LKPayScaleViewModel)

            If modelctx2.Success Then
                For Each lkModelItem As LKPayScaleModel In modelctx2.ModelList
                    modelvmlist2.Add(New LKPayScaleViewModel With {.LKPayScaleModel = lkModelItem})
                Next
                PayScaleLK = modelvmlist2
            Else
                ' On failure the lookup gets an empty list rather than being left unset.
                PayScaleLK = New List(Of LKPayScaleViewModel)
            End If
            ' Bindings for the available list and the shown name are told to re-read now that
            ' PayScaleLK has changed.
            RaisePropertyChanged("AvailablePayScaleLK")
            RaisePropertyChanged("PayScale_DisplayName")
            Dim proxy As New TaskResultProxy(UseMaster, False)
            Dim modelctx As ServerLKModelListReplyContext(Of LKTaskResultModel) = Await proxy.TaskResultLookupAsync("").ConfigureAwait(False)
            Dim modelvmlist As New List(Of LKTaskResultViewModel)
            If modelctx.Success Then
                For Each lkModelItem As LKTaskResultModel In modelctx.ModelList
                    modelvmlist.Add(New LKTaskResultViewModel With {.LKTaskResultModel = lkModelItem})
                Next
                TaskResultLK = modelvmlist
            Else
                TaskResultLK = New List(Of LKTaskResultViewModel)
            End If
            RaisePropertyChanged("AvailableTaskResultLK")
            RaisePropertyChanged("TaskResult_DisplayName")
            Dim proxy3 As New TeacherProxy(UseMaster, False)
            Dim modelctx3 As ServerLKModelListReplyContext(Of LKTeacherModel) = Await proxy3.TeacherLookupAsync("").ConfigureAwait(False)
            Dim modelvmlist3 As New List(Of LKTeacherViewModel)

            If modelctx3.Success Then
                For Each lkModelItem As LKTeacherModel In modelctx3.ModelList
                    modelvmlist3.Add(New LKTeacherViewModel With {.LKTeacherModel = lkModelItem})
                Next
                TeacherLK = modelvmlist3
            Else
                TeacherLK = New List(Of LKTeacherViewModel)
            End If
            RaisePropertyChanged("AvailableTeacherLK")
            RaisePropertyChanged("TeacherID_DisplayName")
            Dim proxy4 As New TeacherContractProxy(UseMaster, False)
            Dim modelctx4 As ServerLKModelListReplyContext(Of LKTeacherContractModel) = Await proxy4.TeacherContractLookupAsync("").ConfigureAwait(False)
            Dim modelvmlist4 As New List(Of LKTeacherContractViewModel)

            If modelctx4.Success Then
                For Each lkModelItem As LKTeacherContractModel In modelctx4.ModelList
                    modelvmlist4.Add(New LKTeacherContractViewModel With {.LKTeacherContractModel = lkModelItem})
                Next
                TeacherContractLK = modelvmlist4
            Else
                TeacherContractLK = New List(Of LKTeacherContractViewModel)
            End If

            RaisePropertyChanged("AvailableTeacherContractLK")
            RaisePropertyChanged("TeacherContract_DisplayName")
        End If

        ' Runs on every call, including calls where the lookups were already loaded.
        Await LoadLookupsCompletedAsync()
        Return True

    End Function

#End Region

End Class
