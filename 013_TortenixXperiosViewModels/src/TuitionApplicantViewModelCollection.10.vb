' Fetches tuition applicant lists filtered by a single Guid key (academic year, activity, activity
' plan or activity rate) and loads them into this collection. Each of the four methods follows the
' same order: it builds a TuitionApplicantProxy from UseMaster, awaits the filtered fetch, awaits
' LoadListAsync with the caller's ClearList flag, and then, unless this is a dependency view
' model, loads lookups and records the outcome in LookupsLoaded. The raw proxy reply is returned
' so callers can inspect it after the list has been loaded.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core


Partial Public Class TuitionApplicantViewModelCollection

#Region "Retrieve Methods"

    ''' <summary>
    ''' ClearList defaults to False and is passed unchanged to LoadListAsync, so by default the
    ''' fetched items are handed over without asking for the list to be cleared first.
    ''' </summary>
    Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, _
                                                      Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        Dim LocalReply As ServerModelListReplyContext(Of TuitionApplicantModel)

        Dim ph As New TuitionApplicantProxy(Me.UseMaster, False)
        LocalReply = Await ph.GetTuitionApplicantModelListByAcademicYearAsync(AcademicYear)
        Await LoadListAsync(LocalReply, ClearList)

        ' Lookups are loaded only for a view model that is not a dependency, and LookupsLoaded
        ' takes the result of that await.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return LocalReply

    End Function

    ''' <summary>
    ''' Same sequence as the academic year variant, with the activity Guid passed to the proxy's
    ''' activity query.
    ''' </summary>
    Public Async Function GetItemsByActivityAsync(Activity As Guid, _
                                                      Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        Dim LocalReply As ServerModelListReplyContext(Of TuitionApplicantModel)

        Dim ph As New TuitionApplicantProxy(Me.UseMaster, False)
        LocalReply = Await ph.GetTuitionApplicantModelListByActivityAsync(Activity)
        Await LoadListAsync(LocalReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return LocalReply

    End Function

    ''' <summary>
    ''' Only the proxy query differs from the other retrieve methods, here keyed by activity plan.
    ''' </summary>
    Public Async Function GetItemsByActivityPlanAsync(ActivityPlan As Guid, _
                                                      Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        Dim LocalReply As ServerModelListReplyContext(Of TuitionApplicantModel)

        Dim ph As New TuitionApplicantProxy(Me.UseMaster, False)
        LocalReply = Await ph.GetTuitionApplicantModelListByActivityPlanAsync(ActivityPlan)
        Await LoadListAsync(LocalReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return LocalReply

    End Function

    ''' <summary>
    ''' Filters by activity rate; the loading and lookup steps match the other retrieve methods.
    ''' </summary>
    Public Async Function GetItemsByActivityRateAsync(ActivityRate As Guid, _
                                                      Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        Dim LocalReply As ServerModelListReplyContext(Of TuitionApplicantModel)

        Dim ph As New TuitionApplicantProxy(Me.UseMaster, False)
        LocalReply = Await ph.GetTuitionApplicantModelListByActivityRateAsync(ActivityRate)
        Await LoadListAsync(LocalReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return LocalReply

    End Function

#End Region

End Class
