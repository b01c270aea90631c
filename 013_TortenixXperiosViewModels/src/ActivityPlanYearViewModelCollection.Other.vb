Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModelCollection
    ''' <summary>
    ''' With ClearList True the list is emptied before the fetch, so a failed fetch leaves it
    ''' empty. With ClearList False the results are merged in, and plans whose Code is already
    ''' listed are skipped.
    ''' </summary>
    Public Async Function GetLookupByGroupIDAsync(GroupID As Guid,
                                         Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using ActivityGoalProxy As New ActivityPlanProxy(UseMaster, False)

            'Retrieve [LKActivityPlanModel] models
            Dim LKActivityPlanModelListReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await ActivityGoalProxy.ActivityPlanLookupByGroupIDAsync(GroupID)

            'Did we retrieve the [LKActivityPlanModel] model correctly ?
            If Not LKActivityPlanModelListReplyContext.Success Then
                ' Returns the server's error without adding any items.
                Return LKActivityPlanModelListReplyContext.ToServerReplyContext()
            End If

            For Each LKActivityPlanModel As LKActivityPlanModel In LKActivityPlanModelListReplyContext.ModelList

                'If the item alreay exists then skip it
                If Not ClearList AndAlso VmList.Any(Function(p) p.LKActivityPlanViewModel.Code = LKActivityPlanModel.Code) Then
                    Continue For
                End If
                Await New ActivityPlanViewModel(Me, True, Nothing, New LKActivityPlanViewModel With {.LKActivityPlanModel = LKActivityPlanModel}, False).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same rules as GetLookupByGroupIDAsync, but filtered by ledger code.
    ''' </summary>
    Public Async Function GetLookupByLedgerCodeAsync(LedgerCode As Guid,
                                                     Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using ActivityGoalProxy As New ActivityPlanProxy(UseMaster, False)

            'Retrieve [LKActivityPlanModel] models
            Dim LKActivityPlanModelListReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await ActivityGoalProxy.ActivityPlanLookupByLedgerCodeAsync(LedgerCode)

            'Did we retrieve the [LKActivityPlanModel] model correctly ?
            If Not LKActivityPlanModelListReplyContext.Success Then
                Return LKActivityPlanModelListReplyContext.ToServerReplyContext
            End If

            For Each LKActivityPlanModel As LKActivityPlanModel In LKActivityPlanModelListReplyContext.ModelList

                'If the item alreay exists then skip it
                If Not ClearList AndAlso VmList.Any(Function(p) p.LKActivityPlanViewModel.Code = LKActivityPlanModel.Code) Then
                    Continue For
                End If

                Await New ActivityPlanViewModel(Me, True, Nothing, New LKActivityPlanViewModel With {.LKActivityPlanModel = LKActivityPlanModel}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same rules as GetLookupByGroupIDAsync, but filtered by service type.
    ''' </summary>
    Public Async Function GetLookupByServiceTypeAsync(ServiceType As Guid,
                                                     Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using ActivityGoalProxy As New ActivityPlanProxy(UseMaster, False)

            'Retrieve [LKActivityPlanModel] models
            Dim LKActivityPlanModelListReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await ActivityGoalProxy.ActivityPlanLookupByServiceTypeAsync(ServiceType)

            'Did we retrieve the [LKActivityPlanModel] model correctly ?
            If Not LKActivityPlanModelListReplyContext.Success Then
                Return LKActivityPlanModelListReplyContext.ToServerReplyContext()
            End If

            For Each LKActivityPlanModel As LKActivityPlanModel In LKActivityPlanModelListReplyContext.ModelList

                'If the item alreay exists then skip it
                If Not ClearList AndAlso VmList.Any(Function(p) p.LKActivityPlanViewModel.Code = LKActivityPlanModel.Code) Then
                    Continue For
                End If
                Await New ActivityPlanViewModel(Me, True, Nothing, New LKActivityPlanViewModel With {.LKActivityPlanModel = LKActivityPlanModel}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function


End Class
