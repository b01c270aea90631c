' Four lookups load TeacherPayClaim records through a TeacherPayClaimProxy, each filtered by a
' different Guid, and turn every returned model into an initialised TeacherPayClaimViewModel with
' this collection as its parent. Each lookup clears VmList first unless ClearList is False. The
' proxy is opened only for the call. A failed reply is passed back as its own context, and
' otherwise a fresh ServerReplyContext is returned.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK
Imports Tortenix.Xperios.Client

Partial Public Class TeacherPayClaimViewModelCollection

#Region ""


    Public Async Function GetLookupByPayScaleAsync(PayScale As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so with ClearList True a failed lookup still
        ' leaves the list empty.
        If ClearList Then VmList.Clear()

        ' The Using block disposes the proxy on every exit, including the early failure return.
        Using DP As New TeacherPayClaimProxy(UseMaster, False)
            Dim r = Await DP.TeacherPayClaimLookupByPayScaleAsync(PayScale)
            If Not r.Success Then Return r.ToServerReplyContext
            For Each m In r.ModelList
                ' With ClearList True the duplicate check is skipped; with False each model is
                ' matched by TeacherPayClaim against the current list, so a list holding A and B
                ' given results A and C initialises only C.
                If ClearList OrElse VmList.Any(Function(x) x.TeacherPayClaim = m.TeacherPayClaim) = False Then Await New TeacherPayClaimViewModel(Me, True, Nothing, New LKTeacherPayClaimViewModel With {.LKTeacherPayClaimModel = m}, False).InitialiseDataloadAsync
            Next
        End Using
        ' Success is signalled by an empty context; the models themselves are not returned.
        Return New ServerReplyContext
    End Function
''' <summary>
''' Same flow as the pay-scale lookup, filtered by task result.
''' </summary>
Public Async Function GetLookupByTaskResultAsync(TaskResult As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using DP As New TeacherPayClaimProxy(UseMaster, False)
            Dim r = Await DP.TeacherPayClaimLookupByTaskResultAsync(TaskResult)
            If Not r.Success Then Return r.ToServerReplyContext
            For Each m In r.ModelList
                If ClearList OrElse VmList.Any(Function(x) x.TeacherPayClaim = m.TeacherPayClaim) = False Then Await New TeacherPayClaimViewModel(Me, True, Nothing, New LKTeacherPayClaimViewModel With {.LKTeacherPayClaimModel = m}, False).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function
''' <summary>
''' Same flow, filtered by teacher ID.
''' </summary>
Public Async Function GetLookupByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using DP As New TeacherPayClaimProxy(UseMaster, False)
            Dim r = Await DP.TeacherPayClaimLookupByTeacherIDAsync(TeacherID)
            If Not r.Success Then Return r.ToServerReplyContext
            For Each m In r.ModelList
                If ClearList OrElse VmList.Any(Function(x) x.TeacherPayClaim = m.TeacherPayClaim) = False Then Await New TeacherPayClaimViewModel(Me, True, Nothing, New LKTeacherPayClaimViewModel With {.LKTeacherPayClaimModel = m}, False).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function
''' <summary>
''' Same flow, filtered by teacher contract.
''' </summary>
Public Async Function GetLookupByTeacherContractAsync(TeacherContract As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using DP As New TeacherPayClaimProxy(UseMaster, False)
            Dim r = Await DP.TeacherPayClaimLookupByTeacherContractAsync(TeacherContract)
            If Not r.Success Then Return r.ToServerReplyContext
            For Each m In r.ModelList
                If ClearList OrElse VmList.Any(Function(x) x.TeacherPayClaim = m.TeacherPayClaim) = False Then Await New TeacherPayClaimViewModel(Me, True, Nothing, New LKTeacherPayClaimViewModel With {.LKTeacherPayClaimModel = m}, False).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function
#End Region

End Class
