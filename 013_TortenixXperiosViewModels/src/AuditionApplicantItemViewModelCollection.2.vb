' Loads audition applicant item lookup rows into this collection, filtered by applicant, audition
' item, exam board or exam board grade. Each method may clear VmList, opens a proxy using the
' collection's UseMaster flag, fetches rows, and then builds and initialises one view model per
' row, passing this collection to its constructor. When ClearList is False, rows whose
' AuditionApplicantItem is already in VmList are skipped, so repeated calls merge their results.
Imports Microsoft.VisualBasic
Imports System
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantItemViewModelCollection

    Public Async Function GetLookupByAuditionApplicantAsync(ByVal AuditionApplicant As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the fetch, so a failed reply leaves the list empty rather than
        ' holding the earlier rows.
        If ClearList = True Then Me.VmList.Clear()

        ' The proxy is disposed when the block exits, including on the early failure return.
        Using da As New AuditionApplicantItemProxy(Me.UseMaster, False)
            Dim rp = Await da.AuditionApplicantItemLookupByAuditionApplicantAsync(AuditionApplicant)
            ' A failure is returned as the proxy's reply converted to a ServerReplyContext.
            If rp.Success = False Then Return rp.ToServerReplyContext()
            For Each ms As LKAuditionApplicantItemModel In rp.ModelList
                If ClearList = False Then
                    ' This is a linear scan of VmList for each row. For example, if VmList holds A
                    ' and the reply returns A and B, only B gets a new view model. When ClearList
                    ' is True the check is skipped, so duplicates within a single reply are all
                    ' kept.
                    If Me.VmList.Any(Function(x) x.AuditionApplicantItem = ms.AuditionApplicantItem) Then Continue For
                End If
                ' Each row is initialised and awaited in turn, so rows load one after another in
                ' reply order.
                Await New AuditionApplicantItemViewModel(Me, True, Nothing, New LKAuditionApplicantItemViewModel() With {.LKAuditionApplicantItemModel = ms}, False).InitialiseDataloadAsync()
            Next
        End Using

        ' A fresh context signals success and carries nothing from the proxy reply.
        Return New ServerReplyContext()

    End Function


    Public Async Function GetLookupByAuditionItemAsync(ByVal AuditionItem As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then Me.VmList.Clear()

        Using da As New AuditionApplicantItemProxy(Me.UseMaster, False)
            ' The filter is by audition item, and the remaining steps match the applicant lookup.
            Dim rp = Await da.AuditionApplicantItemLookupByAuditionItemAsync(AuditionItem)
            If rp.Success = False Then Return rp.ToServerReplyContext()
            For Each ms As LKAuditionApplicantItemModel In rp.ModelList
                If ClearList = False Then
                    If Me.VmList.Any(Function(x) x.AuditionApplicantItem = ms.AuditionApplicantItem) Then Continue For
                End If
                Await New AuditionApplicantItemViewModel(Me, True, Nothing, New LKAuditionApplicantItemViewModel() With {.LKAuditionApplicantItemModel = ms}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext()

    End Function


    Public Async Function GetLookupByExamBoardAsync(ByVal ExamBoard As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then Me.VmList.Clear()

        Using da As New AuditionApplicantItemProxy(Me.UseMaster, False)
            ' The filter is by exam board, with the same clear, skip and failure handling.
            Dim rp = Await da.AuditionApplicantItemLookupByExamBoardAsync(ExamBoard)
            If rp.Success = False Then Return rp.ToServerReplyContext()
            For Each ms As LKAuditionApplicantItemModel In rp.ModelList
                If ClearList = False Then
                    If Me.VmList.Any(Function(x) x.AuditionApplicantItem = ms.AuditionApplicantItem) Then Continue For
                End If
                Await New AuditionApplicantItemViewModel(Me, True, Nothing, New LKAuditionApplicantItemViewModel() With {.LKAuditionApplicantItemModel = ms}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext()

    End Function


    Public Async Function GetLookupByExamBoardGradeAsync(ByVal ExamBoardGrade As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then Me.VmList.Clear()

        Using da As New AuditionApplicantItemProxy(Me.UseMaster, False)
            ' The filter is by exam board grade, with the same clear, skip and failure handling.
            Dim rp = Await da.AuditionApplicantItemLookupByExamBoardGradeAsync(ExamBoardGrade)
            If rp.Success = False Then Return rp.ToServerReplyContext()
            For Each ms As LKAuditionApplicantItemModel In rp.ModelList
                If ClearList = False Then
                    If Me.VmList.Any(Function(x) x.AuditionApplicantItem = ms.AuditionApplicantItem) Then Continue For
                End If
                Await New AuditionApplicantItemViewModel(Me, True, Nothing, New LKAuditionApplicantItemViewModel() With {.LKAuditionApplicantItemModel = ms}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext()

    End Function

End Class
