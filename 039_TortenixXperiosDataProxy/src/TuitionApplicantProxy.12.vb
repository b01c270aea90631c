' Client-side calls for tuition applicant data, each turning its arguments into a query string or
' model payload for a request helper inherited from TortenixBaseProxy. Reads return reply contexts
' wrapping model lists. Updates send models and call AcceptAllChanges only when the reply reports
' Success, so a failed update leaves models marked as changed.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

#Region "RemoveApplicantWithIntegrity"


    Public Async Function RemoveApplicantWithIntegrityAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_RemoveApplicantWithIntegrityModel))
        ' A Guid formats as hex digits and hyphens only, so it goes in unescaped.
        Dim QueryString As String = String.Format("TuitionApplicant={0}", TuitionApplicant)
        Return Await GetModelListAsync(Of TuitionApplicant_RemoveApplicantWithIntegrityModel)("TuitionApplicant/RemoveApplicantWithIntegrity", QueryString).ConfigureAwait(False)
    End Function

#End Region

#Region "GetTuitionApplicantModelListByPupilIDStatus"


    Public Async Function GetTuitionApplicantModelListByPupilIDStatusAsync(PupilID As Guid?, Status As String) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        ' A PupilID with no value formats as an empty string, giving "PupilID=&Status=...". Status
        ' is escaped as free text, and a null Status is sent as empty.
        Dim QueryString As String = String.Format("PupilID={0}&Status={1}", PupilID, Uri.EscapeDataString(If(Status, String.Empty)))
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByPupilIDStatus", QueryString).ConfigureAwait(False)
    End Function

#End Region

#Region "GetTuitionApplicantModelListByActivityPlanAcademicYear"


    Public Async Function GetTuitionApplicantModelListByActivityPlanAcademicYearAsync(ActivityPlan As Guid?, AcademicYear As Guid?) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        ' Either argument left as Nothing yields an empty value, e.g.
        ' "ActivityPlan=&AcademicYear=".
        Dim QueryString As String = String.Format("ActivityPlan={0}&AcademicYear={1}", ActivityPlan, AcademicYear)
        Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByActivityPlanAcademicYear", QueryString).ConfigureAwait(False)
    End Function

#End Region

#Region "UpdateTuitionApplicant"


    Public Async Function UpdateTuitionApplicantModelAsync(TuitionApplicantModel As TuitionApplicantModel) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateModelAsync(Of TuitionApplicantModel)("TuitionApplicant", TuitionApplicantModel).ConfigureAwait(False)
        ' Accepting only after success keeps the model dirty on failure, so a retry resends it.
        If Reply.Success Then
            TuitionApplicantModel.AcceptAllChanges()
        End If
        Return Reply
    End Function

#End Region

#Region "UpdateTuitionApplicantList"


    Public Async Function UpdateTuitionApplicantModelListAsync(TuitionApplicantModels As List(Of TuitionApplicantModel)) As Task(Of ServerReplyContext)
        If TuitionApplicantModels.Count > 0 Then
            ' Only added, modified or deleted models are sent and later accepted, so untouched
            ' items keep their state. If none qualify, an empty list is still sent.
            Dim ModelList As List(Of TuitionApplicantModel) = TuitionApplicantModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim Reply As ServerReplyContext = Await UpdateModelListAsync(Of TuitionApplicantModel)("TuitionApplicant", ModelList).ConfigureAwait(False)
            If Reply.Success Then
                For Each m As TuitionApplicantModel In ModelList
                    m.AcceptAllChanges()
                Next
            End If
            Return Reply
        End If
        ' An empty input makes no server call and returns a default reply.
        Return New ServerReplyContext
    End Function

#End Region

#Region "GetTuitionApplicantToSync"


    Public Async Function GetTuitionApplicantToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TuitionApplicantModel))
        ' Paging and sync filters pass straight through to the inherited sync helper.
        Return Await GetToSyncAsync(Of TuitionApplicantModel)("TuitionApplicant", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region


End Class
