' Loads exam record view models into this collection through an ExamRecordProxy, either by
' teacher, by tuition applicant, by a single ID, or as one page of a list. Each method calls the
' proxy first and returns the proxy's reply unchanged if it fails. The two lookup methods can
' either replace the list or merge into it. When merging, they skip any model whose ID is already
' in VmList.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamRecordViewModel)

#Region " Methods - Public "

    Public Async Function GetLookupByTeacherIDAsync(ByVal TeacherID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the proxy call, so a failed lookup with ClearList true leaves
        ' the list empty.
        If ClearList Then Me.VmList.Clear()

        Using DP As New ExamRecordProxy(UseMaster, False)
            Dim DPReply = Await DP.ExamRecordLookupByTeacherIDAsync(TeacherID)
            If DPReply.Success = False Then Return DPReply.ToServerReplyContext

            For Each M In DPReply.ModelList
                If ClearList = False Then
                    ' Merge mode only: each incoming model is compared against every existing
                    ' item, so the cost grows with list size times reply size.
                    If Me.VmList.Any(Function(N) N.ID = M.ID) Then Continue For
                End If

                Await New ExamRecordViewModel(Me, True, Nothing, New LKExamRecordViewModel With {.LKExamRecordModel = M}, False).InitialiseDataloadAsync
            Next
        End Using

        ' On success a fresh ServerReplyContext is returned rather than the proxy's reply.
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByTuitionApplicantAsync(ByVal TuitionApplicant As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        Using DP As New ExamRecordProxy(UseMaster, False)
            Dim DPReply = Await DP.ExamRecordLookupByTuitionApplicantAsync(TuitionApplicant)
            If DPReply.Success = False Then Return DPReply.ToServerReplyContext

            For Each M In DPReply.ModelList
                If ClearList = False Then
                    If Me.VmList.Any(Function(N) N.ID = M.ID) Then Continue For
                End If

                Await New ExamRecordViewModel(Me, True, Nothing, New LKExamRecordViewModel With {.LKExamRecordModel = M}, False).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

    Public Overloads Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim CallReply As ServerModelReplyContext(Of ExamRecordModel)

        CallReply = Await New ExamRecordProxy(UseMaster, False).GetExamRecordModelAsync(ID)

        If CallReply.Success = False Then Return CallReply
        ' A successful reply with no model returns before the clear, so the previous contents stay
        ' in place.
        If CallReply.Model Is Nothing Then Return CallReply

        Me.VmList.Clear()

        Await New ExamRecordViewModel(Me, True, CallReply.Model, Nothing, False).InitialiseDataloadAsync

        ' Lookups load only when this collection is not a dependency view model, and the result is
        ' kept in LookupsLoaded.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")

        Return CallReply
    End Function

    Public Overloads Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim CallReply As ServerModelListReplyContext(Of ExamRecordModel)

        Using DP As New ExamRecordProxy(UseMaster, False)
            CallReply = Await DP.GetExamRecordModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Offset = 0 makes the flag True only for the first page; for example, Offset 20
            ' passes False.
            Await Me.LoadListAsync(CallReply, Offset = 0)

            Return CallReply.ToServerReplyContext
        End Using
    End Function

#End Region

End Class
