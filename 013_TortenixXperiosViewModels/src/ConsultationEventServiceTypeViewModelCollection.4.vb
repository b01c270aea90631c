' Fetches consultation event service type lookups from the data proxy by one of four keys (group,
' school, service type or study) and builds a view model for each returned model. All four methods
' follow one pattern: optionally clear VmList, open a proxy with the collection's UseMaster
' setting, await the lookup, stop on a failed reply, then create each view model and await its
' initial data load one after another.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModelCollection


    ''' <summary>
    ''' With ClearList True the list is emptied before the server call, so a failed reply leaves it
    ''' empty; with False, existing entries are kept and only models whose ID is not already present
    ''' get a view model.
    ''' </summary>
    Public Async Function GetLookupByGroupIDAsync(ByVal GroupID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim VReply As ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel)
        If True = ClearList Then Me.VmList.Clear()
        ' The proxy is disposed when the Using block ends, including on the early return after a
        ' failed reply.
        Using p As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            VReply = Await p.ConsultationEventServiceTypeLookupByGroupIDAsync(GroupID)
            ' A failure hands back the proxy's own reply converted to ServerReplyContext, and no
            ' view models are built.
            If Not VReply.Success Then Return (VReply.ToServerReplyContext())

            For Each Model As LKConsultationEventServiceTypeModel In VReply.ModelList
                ' Compares each existing view model's ConsultationEventServiceType with the model
                ' ID; for example, if the list already holds ID A and the reply returns A and B,
                ' only B gets a view model. The check is skipped when ClearList is True.
                If False = ClearList AndAlso Me.VmList.Any(Function(i) i.ConsultationEventServiceType = Model.ID) Then Continue For
                ' Each view model gets this collection as its parent, and its load is awaited
                ' before the next model starts, so loads run one at a time.
                Await (New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel With {.LKConsultationEventServiceTypeModel = Model}, False)).InitialiseDataloadAsync()
            Next
        End Using
        ' Reached only when the lookup succeeded; it returns a new reply context, not the proxy's
        ' reply.
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Same flow as GetLookupByGroupIDAsync, with the proxy lookup keyed by school ID.
    ''' </summary>
    Public Async Function GetLookupBySchoolIDAsync(ByVal SchoolID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim VReply As ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel)
        If True = ClearList Then Me.VmList.Clear()
        Using p As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            VReply = Await p.ConsultationEventServiceTypeLookupBySchoolIDAsync(SchoolID)
            If Not VReply.Success Then Return (VReply.ToServerReplyContext())

            For Each Model As LKConsultationEventServiceTypeModel In VReply.ModelList
                If False = ClearList AndAlso Me.VmList.Any(Function(i) i.ConsultationEventServiceType = Model.ID) Then Continue For
                Await (New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel With {.LKConsultationEventServiceTypeModel = Model}, False)).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Same flow as GetLookupByGroupIDAsync, with the proxy lookup keyed by service type.
    ''' </summary>
    Public Async Function GetLookupByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim VReply As ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel)
        If True = ClearList Then Me.VmList.Clear()
        Using p As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            VReply = Await p.ConsultationEventServiceTypeLookupByServiceTypeAsync(ServiceType)
            If Not VReply.Success Then Return (VReply.ToServerReplyContext())

            For Each Model As LKConsultationEventServiceTypeModel In VReply.ModelList
                If False = ClearList AndAlso Me.VmList.Any(Function(i) i.ConsultationEventServiceType = Model.ID) Then Continue For
                Await (New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel With {.LKConsultationEventServiceTypeModel = Model}, False)).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Same flow as GetLookupByGroupIDAsync, with the proxy lookup keyed by study.
    ''' </summary>
    Public Async Function GetLookupByStudyAsync(ByVal Study As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim VReply As ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel)
        If True = ClearList Then Me.VmList.Clear()
        Using p As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            VReply = Await p.ConsultationEventServiceTypeLookupByStudyAsync(Study)
            If Not VReply.Success Then Return (VReply.ToServerReplyContext())

            For Each Model As LKConsultationEventServiceTypeModel In VReply.ModelList
                If False = ClearList AndAlso Me.VmList.Any(Function(i) i.ConsultationEventServiceType = Model.ID) Then Continue For
                Await (New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel With {.LKConsultationEventServiceTypeModel = Model}, False)).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext()
    End Function


End Class
