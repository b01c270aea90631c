' Saves the ActivityPlanYear record. Save runs the checks and user hooks around the proxy update
' and stops at the first failed step, then UpdateLKData sends the saved values or the deletion
' through the proxy's sync calls.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Zendevio.ViewModels

Partial Public Class ActivityPlanYearViewModel

    ''' <summary>
    ''' The order is OKToSave, BeforeUpdateUserCode, the proxy update, then AfterUpdateUserCode.
    ''' Each step's failed reply is returned unchanged, and Modified is cleared only after all of
    ''' them succeed.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim SCRC As ServerReplyContext = OKToSave()
        If Not SCRC.Success Then Return SCRC

        SCRC = Await BeforeUpdateUserCode()
        If SCRC.Success Then
            Dim prox = New ActivityPlanYearProxy
            SCRC = Await prox.UpdateActivityPlanYearAsync(ItemModel, False)
            If SCRC.Success Then
                SCRC = Await AfterUpdateUserCode()
                If SCRC.Success Then
                    Modified = False
                    ' The sync update runs after Modified is cleared. Its outcome is not part of
                    ' the reply that Save returns.
                    Await Me.UpdateLKData(prox)
                    Return SCRC
                Else
                    Return SCRC
                End If
            Else
                Return SCRC
            End If
        Else
            Return SCRC
        End If

    End Function

    Public Async Function UpdateLKData(ActivityPlanYearProxy As ActivityPlanYearProxy) As Task
        ' Added or modified rows are copied field by field into a sync model. Deleted rows send
        ' only their key, and any other state sends nothing.
        If Me.ItemModel.WasAddedOrModified Then
            'to create lk if lk is empty or non-existant
            Dim sisync As New syncActivityPlanYearModel
            sisync.ActivityPlanYear = Me.ActivityPlanYear
            sisync.ActivityPlan = Me.ActivityPlan
            sisync.AcademicYear = Me.AcademicYear
            sisync.ActivityRate = Me.ActivityRate
            sisync.Frequency = Me.Frequency
            sisync.Discount = Me.Discount
            sisync.OrderNo = Me.OrderNo
            sisync.Status = Me.Status
            sisync.ConfirmedDate = Me.ConfirmedDate
            Dim siSyncModel = sisync
            Await ActivityPlanYearProxy.UpdateActivityPlanYearToSyncAsync(True, siSyncModel, False)
        ElseIf Me.ItemModel.WasDeleted Then
            Await ActivityPlanYearProxy.DeleteActivityPlanYearToSyncAsync(True, Me.ActivityPlanYear, False)
        End If
    End Function

End Class
