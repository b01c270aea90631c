Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamRecordViewModel)


#Region "Lookup subs"

    ''' <summary>
    ''' Loads the ExamRecord data based on the provided Exam Board Subject
    ''' </summary>
    ''' <param name="ExamBoardSubject">The Exam Board Subject GUID to use to lookup the ExamRecord</param>
    ''' <param name="ClearList">Clears the VmList if true</param>
    ''' <returns>Task indicating when the load has completed</returns>
    Public Async Function GetLookupByExamBoardSubjectAsync(ByVal ExamBoardSubject As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The list is cleared before the lookup runs, so if the lookup fails the list is left
        ' empty rather than keeping its earlier records.
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using dbProxy As New ExamRecordProxy(Me.UseMaster, False)
            Dim lkmodels = Await dbProxy.ExamRecordLookupByExamBoardSubjectAsync(ExamBoardSubject)
            ' The Using block disposes the proxy on this early return as well. The server's
            ' failure reply is passed back unchanged.
            If Not lkmodels.Success Then Return lkmodels.ToServerReplyContext

            For Each m In lkmodels.ModelList
                ' Records are skipped only when appending, matched on LKModelID against
                ' LKExamRecordID. When ClearList is true this check does not run. Each record
                ' scans the whole list, so 200 existing and 50 returned means up to 10,000
                ' comparisons.
                If (Not ClearList) AndAlso (Me.VmList.Any(Function(x) x.ExamRecord = m.ExamRecord)) Then Continue For

                ' Each record's data load is awaited before the next one starts, so records load
                ' one at a time, in the order they were returned.
                Await (New ExamRecordViewModel(Me, True, Nothing, New LKExamRecordViewModel With {.LKExamRecordModel = m}, False)).InitialiseDataloadAsync
            Next
        End Using

        ' A new reply is returned on success, including when the lookup found no records.
        Return New ServerReplyContext()


    End Function

    ''' <summary>
    ''' Loads the ExamRecord data based on the provided GroupMember ID
    ''' </summary>
    ''' <param name="GroupMemberID">The GroupMember GUID to use to lookup the ExamRecord</param>
    ''' <param name="ClearList">Clears the VmList if true</param>
    ''' <returns>Task indicating when the load has completed</returns>
    Public Async Function GetLookupByGroupMemberIDAsync(ByVal GroupMemberID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The same order applies here: a failed lookup still leaves the list cleared.
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using dbProxy As New ExamRecordProxy(Me.UseMaster, False)
            Dim lkmodels = Await dbProxy.ExamRecordLookupByGroupMemberIDAsync(GroupMemberID)
            If Not lkmodels.Success Then Return lkmodels.ToServerReplyContext

            For Each m In lkmodels.ModelList
                If (Not ClearList) AndAlso (Me.VmList.Any(Function(x) x.ExamRecord = m.ExamRecord)) Then Continue For

                Await (New ExamRecordViewModel(Me, True, Nothing, New LKExamRecordViewModel With {.LKExamRecordModel = m}, False)).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext()


    End Function

    ''' <summary>
    ''' Loads the ExamRecord data based on the provided Pupil ID
    ''' </summary>
    ''' <param name="PupilID">The Pupil GUID to use to lookup the ExamRecord</param>
    ''' <param name="ClearList">Clears the VmList if true</param>
    ''' <returns>Task indicating when the load has completed</returns>
    Public Async Function GetLookupByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The same order applies here: a failed lookup still leaves the list cleared.
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using dbProxy As New ExamRecordProxy(Me.UseMaster, False)
            Dim lkmodels = Await dbProxy.ExamRecordLookupByPupilIDAsync(PupilID)
            If Not lkmodels.Success Then Return lkmodels.ToServerReplyContext

            For Each m In lkmodels.ModelList
                If (Not ClearList) AndAlso (Me.VmList.Any(Function(x) x.ExamRecord = m.ExamRecord)) Then Continue For

                Await (New ExamRecordViewModel(Me, True, Nothing, New LKExamRecordViewModel With {.LKExamRecordModel = m}, False)).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext()


    End Function

    ''' <summary>
    ''' Loads the ExamRecord data based on the provided Subject ID
    ''' </summary>
    ''' <param name="Subject">The Subject GUID to use to lookup the ExamRecord</param>
    ''' <param name="ClearList">Clears the VmList if true</param>
    ''' <returns>Task indicating when the load has completed</returns>
    Public Async Function GetLookupBySubjectAsync(ByVal Subject As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The same order applies here: a failed lookup still leaves the list cleared.
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using dbProxy As New ExamRecordProxy(Me.UseMaster, False)
            Dim lkmodels = Await dbProxy.ExamRecordLookupBySubjectAsync(Subject)
            If Not lkmodels.Success Then Return lkmodels.ToServerReplyContext

            For Each m In lkmodels.ModelList
                If (Not ClearList) AndAlso (Me.VmList.Any(Function(x) x.ExamRecord = m.ExamRecord)) Then Continue For

                Await (New ExamRecordViewModel(Me, True, Nothing, New LKExamRecordViewModel With {.LKExamRecordModel = m}, False)).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext()


    End Function
#End Region


End Class
