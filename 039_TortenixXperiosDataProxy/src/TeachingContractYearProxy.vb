' Wraps the server's TeachingContractYear routes behind typed async calls, using helpers inherited
' from TortenixBaseProxy. Read methods build a query string from their arguments and pass it, with
' a route name, to GetModelListAsync or GetModelAsync. Update methods pass the models to
' UpdateModelAsync or UpdateModelListAsync, and call AcceptAllChanges only when the reply reports
' success. The constructors set only the base-class flags and the API key that those helpers use.
' All awaits use ConfigureAwait(False), so code after them does not return to the caller's
' context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class TeachingContractYearProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This overload defaults UseUnauthorisedAPIService to True, while the Boolean-only overload
    ''' defaults it to False, so the same call shape can reach a different service.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False,
                   Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No API key is assigned here, so the base class keeps whatever key it already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub


#Region "TeachingContractYearModel"
    ''' <summary>Gets the list of TeachingContractYearModel for a School from the current Database Source.</summary>
    Public Async Function GetTeachingContractYearModelListAsync(Optional IncludeArchive As Boolean = False,
                                                                Optional Offset As Integer = 0,
                                                                Optional Take As Integer = 10000) As _
                                                                Task(Of ServerModelListReplyContext(Of TeachingContractYearModel))
        ' String.Format writes Booleans as "True" or "False", so the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000"; values are inserted without URL encoding.
        Dim Args As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of TeachingContractYearModel)("TeachingContractYear/GetTeachingContractYearModelList", Args).ConfigureAwait(False)
    End Function

    ''' <summary>Gets the specified TeachingContractYearModel .</summary>
    Public Async Function GetTeachingContractYearModelAsync(TeachingContractYear As Guid) As _
        Task(Of ServerModelReplyContext(Of TeachingContractYearModel))
        Dim Args As String = String.Format("TeachingContractYear={0}", TeachingContractYear)
        ' Unlike the list methods, the route here is the bare controller name, with no action
        ' segment.
        Return Await GetModelAsync(Of TeachingContractYearModel)("TeachingContractYear", Args).ConfigureAwait(False)
    End Function

    ''' <summary>Gets the list of TeachingContractYearModel for a School for a given Academic Year from the current Database Source.</summary>
    Public Async Function GetTeachingContractYearModelListByAcademicYearAsync(AcademicYear As Guid) As _
        Task(Of ServerModelListReplyContext(Of TeachingContractYearModel))
        Dim Args As String = String.Format("AcademicYear={0}", AcademicYear )
        Return Await GetModelListAsync(Of TeachingContractYearModel)("TeachingContractYear/GetTeachingContractYearModelListByAcademicYear", Args).ConfigureAwait(False)
    End Function

    ''' <summary>Gets the list of TeachingContractYearModel for a School for a given Teaching Contract from the current Database Source.</summary>
    Public Async Function GetTeachingContractYearModelListByTeachingContractAsync(TeachingContract As Guid) As _
        Task(Of ServerModelListReplyContext(Of TeachingContractYearModel))
        Dim Args As String = String.Format("TeachingContract={0}", TeachingContract )
        Return Await GetModelListAsync(Of TeachingContractYearModel)("TeachingContractYear/GetTeachingContractYearModelListByTeachingContract", Args).ConfigureAwait(False)
    End Function

    ''' <summary>Gets the list of TeachingContractYearModel for a School for a given Teaching Contract and Academic Year from the current Database Source.</summary>
    Public Async Function GetTeachingContractYearModelListByTeachingContractAcademicYearAsync(TeachingContract As Guid, AcademicYear As Guid) As _
        Task(Of ServerModelListReplyContext(Of TeachingContractYearModel))
        ' Both Guids are written in their default hyphenated form and joined with "&" into one
        ' query string.
        Dim Args As String = String.Format("TeachingContract={0}&AcademicYear={1}", TeachingContract, AcademicYear)
        Return Await GetModelListAsync(Of TeachingContractYearModel)("TeachingContractYear/GetTeachingContractYearModelListByTeachingContractAcademicYear", Args).ConfigureAwait(False)
    End Function

    ''' <summary>Updates a TeachingContractYear on the current Database Source.</summary>
    Public Async Function UpdateTeachingContractYearModelAsync(TeachingContractYearModel As TeachingContractYearModel) _
        As Task(Of ServerReplyContext)
        ' Changes are accepted only on success, so a failed save leaves the model's pending change
        ' state in place for a retry.
        Dim Reply = Await UpdateModelAsync("TeachingContractYear", TeachingContractYearModel).ConfigureAwait(False)
        If Reply.Success Then TeachingContractYearModel.AcceptAllChanges()
        Return Reply
    End Function

    ''' <summary>Updates a set of TeachingContractYears on the current Database Source.</summary>
    Public Async Function UpdateTeachingContractYearModelListAsync(TeachingContractYearModels As List(Of TeachingContractYearModel)) _
        As Task(Of ServerReplyContext)
        ' An empty list never reaches the server; the caller gets a newly constructed default
        ' reply instead.
        If TeachingContractYearModels.Count > 0 Then
            ' Only rows with pending changes are sent: for three models that are modified,
            ' unchanged and deleted, two are posted. Because Or does not short-circuit, both flags
            ' are read for every model.
            Dim ToSave = (TeachingContractYearModels _
                    .Where(Function(m) m.IsAddedOrModified Or m.IsDeleted)).ToList
            ' If no model has pending changes, the filtered list is empty but is still posted.
            Dim Reply = Await UpdateModelListAsync("TeachingContractYear", ToSave).ConfigureAwait(False)
            If Reply.Success Then
                ' Only the models that were sent accept their changes; unchanged models in the
                ' input list are left as they were.
                For Each m In ToSave
                    m.AcceptAllChanges()
                Next
            End If
            Return Reply
        End If
        Return New ServerReplyContext
    End Function


#End Region

End Class
