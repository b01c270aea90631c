Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModelCollection

#Region "   List Loaders   "

    ''' <summary>
    ''' Loads the applicants for one subject. A new proxy is built on every call with the
    ''' current UseMaster value, so changing UseMaster affects the next load.
    ''' </summary>
    Public Async Function GetItemsBySubjectAsync(ByVal Subject As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim SrvResponse As ServerModelListReplyContext(Of TuitionApplicantModel) = Await (New TuitionApplicantProxy(Me.UseMaster, False)).GetTuitionApplicantModelListBySubjectAsync(Subject)

        ' The list load finishes before any lookup load starts.
        Await Me.LoadListAsync(SrvResponse, ClearList)

        ' If the View Model is loaded as a combo or other listing, then see if any lookups are required - Only lookup if the View Model is the primary loader.
        If Not Me.IsDependancyViewModel Then
            ' Each load overwrites LookupsLoaded with its own result. For a dependency view
            ' model the flag keeps its previous value.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        ' The server reply is returned unchanged, so callers can check it as well as the
        ' loaded collection.
        Return SrvResponse
    End Function

    ''' <summary>
    ''' Same steps as GetItemsBySubjectAsync, filtered by subsidy.
    ''' </summary>
    Public Async Function GetItemsBySubsidyAsync(ByVal Subsidy As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim SrvResponse As ServerModelListReplyContext(Of TuitionApplicantModel) = Await (New TuitionApplicantProxy(Me.UseMaster, False)).GetTuitionApplicantModelListBySubsidyAsync(Subsidy)

        Await Me.LoadListAsync(SrvResponse, ClearList)

        ' If the View Model is loaded as a combo or other listing, then see if any lookups are required - Only lookup if the View Model is the primary loader.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return SrvResponse
    End Function

    ''' <summary>
    ''' Same steps as GetItemsBySubjectAsync, filtered by teacher.
    ''' </summary>
    Public Async Function GetItemsByTeacherIDAsync(ByVal TeacherID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim SrvResponse As ServerModelListReplyContext(Of TuitionApplicantModel) = Await (New TuitionApplicantProxy(Me.UseMaster, False)).GetTuitionApplicantModelListByTeacherIDAsync(TeacherID)

        Await Me.LoadListAsync(SrvResponse, ClearList)

        ' If the View Model is loaded as a combo or other listing, then see if any lookups are required - Only lookup if the View Model is the primary loader.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return SrvResponse
    End Function

    ''' <summary>
    ''' Same steps as GetItemsBySubjectAsync, filtered by the record progressed from.
    ''' </summary>
    Public Async Function GetItemsByProgressedFromAsync(ByVal ProgressedFrom As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim SrvResponse As ServerModelListReplyContext(Of TuitionApplicantModel) = Await (New TuitionApplicantProxy(Me.UseMaster, False)).GetTuitionApplicantModelListByProgressedFromAsync(ProgressedFrom)

        Await Me.LoadListAsync(SrvResponse, ClearList)

        ' If the View Model is loaded as a combo or other listing, then see if any lookups are required - Only lookup if the View Model is the primary loader.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return SrvResponse
    End Function
#End Region

End Class
