' Builds route names and query strings for dashboard part records and hands them to the base-class
' helpers GetListAsync, GetAsync, UpdateAsync and UpdateListAsync, passing each call's UseMaster
' flag through unchanged. After a successful reply, the update methods call AcceptAllChanges on
' the models they sent, so a failed save leaves their change tracking intact for a retry. Callers
' can supply an API key through the second constructor.
Imports Tortenix.Models
Imports Tortenix.Core

Public Class DashboardPartProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key in the APIKey member used by the base class; the parameterless constructor
    ''' leaves it unset.
    ''' </summary>
    Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Queries"

    'Get Generic Document
    Public Async Function GetDashboardPartListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))
        ' Booleans and integers use their default string forms, so True, 0 and 50 give
        ' "IncludeArchive=True&Offset=0&Take=50".
        Dim param = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of DashboardPartModel)("DashboardPart/GetDashboardPartListAsync", param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDashboardPartAsync(DashboardPart As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DashboardPartModel))
        ' The Guid interpolates in its default hyphenated form.
        Dim param = $"DashboardPart={DashboardPart}"
        ' Unlike the list queries, this single-record lookup passes only the controller name as
        ' its route.
        Return Await GetAsync(Of DashboardPartModel)("DashboardPart", param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDashboardPartByDashboardItemAsync(DashboardItem As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))
        Dim param = $"DashboardItem={DashboardItem}"
        Return Await GetListAsync(Of DashboardPartModel)("DashboardPart/GetDashboardPartByDashboardItemAsync", param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDashboardPartByQueryPredicateIDAsync(QueryPredicateID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))
        Dim param = $"QueryPredicateID={QueryPredicateID}"
        Return Await GetListAsync(Of DashboardPartModel)("DashboardPart/GetDashboardPartByQueryPredicateIDAsync", param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDashboardPartByUserIDAsync(UserID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))
        Dim param = $"UserID={UserID}"
        Return Await GetListAsync(Of DashboardPartModel)("DashboardPart/GetDashboardPartByUserIDAsync", param, UseMaster).ConfigureAwait(False)
    End Function

#End Region
#Region "Update Commands"

    'Updates Generic Document
    Public Async Function UpdateDashboardPartAsync(DashboardPartModel As DashboardPartModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd = Await UpdateAsync("DashboardPart", DashboardPartModel, UseMaster).ConfigureAwait(False)
        If cmd.Success Then
            DashboardPartModel.AcceptAllChanges()
        End If
        Return cmd
    End Function

    'Updates Generic Document
    Public Async Function UpdateDashboardPartListAsync(DashboardPartModels As List(Of DashboardPartModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If DashboardPartModels.Count > 0 Then
            ' Only new, changed or deleted models are sent; if none qualify, an empty list still
            ' goes to UpdateListAsync.
            Dim lst = DashboardPartModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim cmd = Await UpdateListAsync("DashboardPart", lst, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                For Each m In lst
                    ' Only the models that were sent are reset, since the others had no pending
                    ' changes.
                    m.AcceptAllChanges()
                Next
            End If
            Return cmd
        End If
        ' An empty input list skips the server call and returns a default ServerReplyContext,
        ' whose Success value comes from that type's defaults.
        Return New ServerReplyContext
    End Function

#End Region

End Class
