' Fills this collection's VmList with consultation event service type view models fetched through
' ConsultationEventServiceTypeProxy: a teacher's lookup entries, one record by ID, a page of
' records, or an activity plan's records. When the lookup or single-record fetch fails, the
' proxy's reply is returned before any view model is built. The single-record and activity-plan
' loads also run LoadLookupsAsync unless the collection is a dependency view model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConsultationEventServiceTypeViewModelCollection

    Public Async Function GetLookupByTeacherIDAsync(ByVal TeacherID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the proxy call, so it stays empty even when the call then
        ' fails.
        If ClearList Then VmList.Clear()

        Using dproxy As New ConsultationEventServiceTypeProxy(UseMaster, False)
            Dim dpreply As ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel) = Await dproxy.ConsultationEventServiceTypeLookupByTeacherIDAsync(TeacherID)
            If Not dpreply.Success Then
                Return dpreply.ToServerReplyContext()
            End If

            For Each item As LKConsultationEventServiceTypeModel In dpreply.ModelList
                ' When appending, a lookup item whose ID already matches an entry's
                ' ConsultationEventServiceType is skipped to avoid duplicates; when clearing,
                ' every item is added.
                If ClearList OrElse Not VmList.Any(Function(m) m.ConsultationEventServiceType = item.ID) Then
                    Await New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel With {.LKConsultationEventServiceTypeModel = item}, False).InitialiseDataloadAsync()
                End If
            Next
            Return New ServerReplyContext
        End Using
    End Function

    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim dpreply As ServerModelReplyContext(Of ConsultationEventServiceTypeModel) = Await New ConsultationEventServiceTypeProxy(UseMaster, False).GetConsultationEventServiceTypeModelAsync(ID)
        ' A successful reply with no model is returned unchanged and the existing list is kept.
        If Not dpreply.Success OrElse dpreply.Model Is Nothing Then
            Return dpreply
        End If

        VmList.Clear()
        Await New ConsultationEventServiceTypeViewModel(Me, True, dpreply.Model, Nothing, False).InitialiseDataloadAsync()
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' Both lists are announced because VmList was just replaced by a single entry.
        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")

        Return dpreply
    End Function

    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        Using dproxy As New ConsultationEventServiceTypeProxy(UseMaster, False)
            Dim listreply As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel) = Await dproxy.GetConsultationEventServiceTypeModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Offset = 0 is passed as LoadListAsync's second argument, so it is True only for the
            ' first page.
            Await LoadListAsync(listreply, Offset = 0)

            Return listreply.ToServerReplyContext()
        End Using

    End Function

    Public Async Function GetItemsByActivityPlanAsync(ByVal ActivityPlan As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
        Dim listreply As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel) = Await New ConsultationEventServiceTypeProxy(UseMaster, False).GetConsultationEventServiceTypeModelListByActivityPlanAsync(ActivityPlan)

        ' LoadListAsync and the lookup load run without checking listreply.Success.
        Await LoadListAsync(listreply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return listreply
    End Function

End Class
