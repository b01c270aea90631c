' Fills the applicant collection from the server in four ways: by a free-text predicate, by
' audition, by booker, or by the Bursary1 key. Each method follows the same path: optionally clear
' VmList, open an AuditionApplicantProxy with UseMaster, await one lookup call, and on failure
' return that lookup's reply as a ServerReplyContext. Each returned model is wrapped in an
' LKAuditionApplicantViewModel and then an AuditionApplicantViewModel that receives this
' collection, and the InitialiseDataloadAsync calls are awaited one at a time. Only the predicate
' lookup calls RefreshCollectionList afterwards.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModelCollection

    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed lookup with ClearList True leaves
        ' the collection empty rather than unchanged.
        If ClearList Then
            Me.VmList.Clear()
        End If

        ' Using disposes the proxy on every exit, including the early return on failure.
        Using DP As New AuditionApplicantProxy(Me.UseMaster, False)
            Dim LKRT = Await DP.AuditionApplicantLookupAsync(Predicate)
            If Not LKRT.Success Then
                Return LKRT.ToServerReplyContext
            End If

            ' With ClearList False, an applicant already held (same key) is skipped.
            For Each Model In LKRT.ModelList
                ' Any scans the whole list for each model, so appending n models to m held ones
                ' costs about n times m comparisons; DirectCast throws if VmList holds an item of
                ' another type.
                If Not ClearList AndAlso Me.VmList.Any(Function(m) DirectCast(m, AuditionApplicantViewModel).AuditionApplicant = Model.AuditionApplicant) Then Continue For
                ' The new view model is handed this collection; nothing in this method adds it to
                ' VmList directly.
                Await (New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = Model}, False)).InitialiseDataloadAsync
            Next
        End Using
        ' This step runs only when the lookup succeeded, and the three keyed lookups below have no
        ' such step.
        Me.RefreshCollectionList(SetCurrentRecordEnum.None)

        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByAuditionAsync(Audition As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If
        Using DP As New AuditionApplicantProxy(Me.UseMaster, False)
            Dim LKRT = Await DP.AuditionApplicantLookupByAuditionAsync(Audition)
            If Not LKRT.Success Then
                Return LKRT.ToServerReplyContext
            End If

            ' This is the same duplicate test, written the other way round: when ClearList is
            ' True, OrElse short-circuits, so no scan is made over the list that was just emptied.
            For Each Model In LKRT.ModelList
                ' With ClearList False, an applicant already held (same key) is skipped.
                If ClearList OrElse Me.VmList.Any(Function(m) DirectCast(m, AuditionApplicantViewModel).AuditionApplicant = Model.AuditionApplicant) = False Then
                    Await (New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = Model}, False)).InitialiseDataloadAsync
                End If
            Next
        End Using

        Return New ServerReplyContext
    End Function


    Public Async Function GetLookupByBookerAsync(Booker As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If
        Using DP As New AuditionApplicantProxy(Me.UseMaster, False)
            Dim LKRT = Await DP.AuditionApplicantLookupByBookerAsync(Booker)
            If Not LKRT.Success Then
                Return LKRT.ToServerReplyContext
            End If

            For Each Model In LKRT.ModelList
                If ClearList OrElse Me.VmList.Any(Function(m) DirectCast(m, AuditionApplicantViewModel).AuditionApplicant = Model.AuditionApplicant) = False Then
                    Await (New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = Model}, False)).InitialiseDataloadAsync
                End If
            Next
        End Using

        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByBursary1Async(Bursary1 As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If
        Using DP As New AuditionApplicantProxy(Me.UseMaster, False)
            ' The flow is the same as in GetLookupByBookerAsync and differs only in which proxy
            ' lookup is awaited.
            Dim LKRT = Await DP.AuditionApplicantLookupByBursary1Async(Bursary1)
            If Not LKRT.Success Then
                Return LKRT.ToServerReplyContext
            End If

            For Each Model In LKRT.ModelList
                If ClearList OrElse Me.VmList.Any(Function(m) DirectCast(m, AuditionApplicantViewModel).AuditionApplicant = Model.AuditionApplicant) = False Then
                    Await (New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = Model}, False)).InitialiseDataloadAsync
                End If
            Next
        End Using

        Return New ServerReplyContext
    End Function

End Class
