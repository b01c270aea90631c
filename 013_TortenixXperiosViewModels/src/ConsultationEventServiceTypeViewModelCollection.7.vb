' Fills this collection with consultation event service type models fetched from the server,
' filtered by one of four Guid keys: exam session, group, school or service type. Each method
' builds a new proxy with the collection's UseMaster setting and awaits the filtered list. It then
' hands the reply to LoadListAsync along with ClearList. Unless IsDependancyViewModel is set, it
' next awaits LoadLookupsAsync and stores the result in LookupsLoaded. The server reply is
' returned after these steps finish.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModelCollection

#Region "Methods"
    Public Async Function GetItemsByExamSessionAsync(ExamSession As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))

        Dim ServerReply As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel) = Await (New ConsultationEventServiceTypeProxy(Me.UseMaster, False)).GetConsultationEventServiceTypeModelListByExamSessionAsync(ExamSession)

        ' The list load is awaited before lookups start, so LoadLookupsAsync runs only after the
        ' new reply has been passed in.
        Await Me.LoadListAsync(ServerReply, ClearList)

        ' When IsDependancyViewModel is true, lookups are skipped and LookupsLoaded keeps its
        ' previous value.
        If (Not Me.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same sequence as GetItemsByExamSessionAsync, but the proxy filters by GroupID.
    ''' </summary>
    Public Async Function GetItemsByGroupIDAsync(GroupID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))


        Dim ServerReply As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel) = Await (New ConsultationEventServiceTypeProxy(Me.UseMaster, False)).GetConsultationEventServiceTypeModelListByGroupIDAsync(GroupID)

        Await Me.LoadListAsync(ServerReply, ClearList)

        If (Not Me.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same sequence as GetItemsByExamSessionAsync, but the proxy filters by SchoolID.
    ''' </summary>
    Public Async Function GetItemsBySchoolIDAsync(SchoolID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))


        Dim ServerReply As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel) = Await (New ConsultationEventServiceTypeProxy(Me.UseMaster, False)).GetConsultationEventServiceTypeModelListBySchoolIDAsync(SchoolID)

        Await Me.LoadListAsync(ServerReply, ClearList)

        If (Not Me.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same sequence as GetItemsByExamSessionAsync, but the proxy filters by ServiceType.
    ''' </summary>
    Public Async Function GetItemsByServiceTypeAsync(ServiceType As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))


        Dim ServerReply As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel) = Await (New ConsultationEventServiceTypeProxy(Me.UseMaster, False)).GetConsultationEventServiceTypeModelListByServiceTypeAsync(ServiceType)

        Await Me.LoadListAsync(ServerReply, ClearList)

        If (Not Me.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply

    End Function
#End Region


End Class
