' Fills this collection with tuition applicant models fetched by one parent key, with one method
' per key: prospectus item, pupil ID, remission or service type. Each method creates a new proxy
' from the collection's UseMaster setting and awaits the keyed list request. It then passes the
' reply and the ClearList flag to LoadListAsync. Afterwards it loads lookups through the base
' class unless the collection is a dependency view model. The server reply context is returned
' only after both steps finish.
#If CLIENTAPP = 1 Then
Imports Tortenix.Xperios.Client
#End If

Imports VelneNor.SDK

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Runtime.CompilerServices

Partial Public Class TuitionApplicantViewModelCollection

#Region "Get Items by Parent Keys"

#Region "Get Items by Parent Keys: TuitionApplicant"

    ''' <summary>
    ''' ClearList defaults to False and is handed unchanged to LoadListAsync; the reply context is
    ''' still returned after loading, so callers can inspect the server result.
    ''' </summary>
    Public Async Function GetItemsByProspectusItemAsync(ByVal ProspectusItem As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        Dim ResultContext = Await New TuitionApplicantProxy(Me.UseMaster, False).GetTuitionApplicantModelListByProspectusItemAsync(ProspectusItem)

        Await LoadListAsync(ResultContext, ClearList)

        'ensure lookups are loaded
        If Not Me.IsDependancyViewModel Then
            ' Lookups are skipped for dependency view models, so LookupsLoaded keeps its earlier
            ' value in that case.
            Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
        End If

        Return ResultContext

    End Function

#End Region

#Region "Get Items by Parent Keys: TuitionApplicant"

    Public Async Function GetItemsByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        Dim ResultContext = Await New TuitionApplicantProxy(Me.UseMaster, False).GetTuitionApplicantModelListByPupilIDAsync(PupilID)

        Await LoadListAsync(ResultContext, ClearList)

        'ensure lookups are loaded
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
        End If

        Return ResultContext

    End Function

#End Region

#Region "Get Items by Parent Keys: TuitionApplicant"

    Public Async Function GetItemsByRemissionAsync(ByVal Remission As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        Dim ResultContext = Await New TuitionApplicantProxy(Me.UseMaster, False).GetTuitionApplicantModelListByRemissionAsync(Remission)

        Await LoadListAsync(ResultContext, ClearList)

        'ensure lookups are loaded
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
        End If

        Return ResultContext

    End Function

#End Region

#Region "Get Items by Parent Keys: TuitionApplicant"

    ''' <summary>
    ''' Same sequence as the other keyed loaders, here filtered by service type.
    ''' </summary>
    Public Async Function GetItemsByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        Dim ResultContext = Await New TuitionApplicantProxy(Me.UseMaster, False).GetTuitionApplicantModelListByServiceTypeAsync(ServiceType)

        Await LoadListAsync(ResultContext, ClearList)

        'ensure lookups are loaded
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
        End If

        Return ResultContext

    End Function

#End Region

#End Region

End Class
