' Loads tuition applicant lookup records from the server into this collection through
' TuitionApplicantProxy, either by predicate, academic year, activity or activity plan. Each
' method follows the same path: it optionally clears VmList, opens a proxy with the collection's
' UseMaster setting and awaits one lookup call. On success it wraps each returned
' LKTuitionApplicantModel in an LKTuitionApplicantViewModel and a new TuitionApplicantViewModel,
' then awaits that view model's data load. A failed reply is handed back as a ServerReplyContext,
' while success returns a newly constructed one. Only the predicate lookup ends by refreshing the
' collection list.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionApplicantViewModelCollection

    ''' <summary>
    ''' Predicate defaults to an empty string and is passed to the proxy unchanged. Unlike the other
    ''' lookups, appending here does not skip IDs already in VmList.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The list is cleared before the server call, so with ClearList True a failed lookup
        ' returns with VmList empty.
        If ClearList = True Then Me.VmList.Clear()
        Using Proxy As New TuitionApplicantProxy(Me.UseMaster, False)

            Dim Reply As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await Proxy.TuitionApplicantLookupAsync(Predicate)

            ' The early return leaves the Using block, which disposes the proxy.
            If Reply.Success = False Then Return Reply.ToServerReplyContext

            For Each Model As LKTuitionApplicantModel In Reply.ModelList

                ' Each view model gets this collection as its first argument, and its load is
                ' awaited before the next model starts, so models initialise one at a time in
                ' reply order.
                Await New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = Model}, False).InitialiseDataloadAsync()

            Next

        End Using

        ' The refresh runs only after every load has been awaited, with KeepCurrent as the record
        ' setting.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)

        Return New ServerReplyContext

    End Function

    Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then Me.VmList.Clear()
        Using Proxy As New TuitionApplicantProxy(Me.UseMaster, False)

            Dim Reply As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await Proxy.TuitionApplicantLookupByAcademicYearAsync(AcademicYear)

            If Reply.Success = False Then Return Reply.ToServerReplyContext

            For Each Model As LKTuitionApplicantModel In Reply.ModelList

                ' When appending, an applicant whose ID is already shown is skipped, so
                ' repeated loads don't list them twice. After a clear, this check is not made.
                If ClearList = False AndAlso Me.VmList.Any(Function(ByVal Row As IPupilActivityViewModel) Row.ID = Model.ID) Then Continue For

                Await New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = Model}, False).InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

    Public Async Function GetLookupByActivityAsync(Activity As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then Me.VmList.Clear()
        Using Proxy As New TuitionApplicantProxy(Me.UseMaster, False)

            Dim Reply As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await Proxy.TuitionApplicantLookupByActivityAsync(Activity)

            If Reply.Success = False Then Return Reply.ToServerReplyContext

            For Each Model As LKTuitionApplicantModel In Reply.ModelList

                ' The duplicate rule matches the academic-year lookup. Each check scans the whole
                ' VmList, so appending 10 models to 50 rows makes up to 500 ID comparisons.
                If ClearList = False AndAlso Me.VmList.Any(Function(ByVal Row As IPupilActivityViewModel) Row.ID = Model.ID) Then Continue For

                Await New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = Model}, False).InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

    Public Async Function GetLookupByActivityPlanAsync(ActivityPlan As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then Me.VmList.Clear()
        Using Proxy As New TuitionApplicantProxy(Me.UseMaster, False)

            Dim Reply As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await Proxy.TuitionApplicantLookupByActivityPlanAsync(ActivityPlan)

            If Reply.Success = False Then Return Reply.ToServerReplyContext

            For Each Model As LKTuitionApplicantModel In Reply.ModelList

                If ClearList = False AndAlso Me.VmList.Any(Function(ByVal Row As IPupilActivityViewModel) Row.ID = Model.ID) Then Continue For

                Await New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = Model}, False).InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

End Class
