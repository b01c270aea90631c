' Fetches consultation event service type lookup data through a proxy and wraps each returned
' model in a view model built against this collection. Lookups can be by a single ID, by a
' predicate, by activity plan or by audition. Each method opens its own proxy, hands back the
' proxy's error context on failure, and awaits each new view model's data load before continuing.
' The list methods empty VmList first unless told to append.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConsultationEventServiceTypeViewModelCollection

#Region " Lookup methods "
    ''' <summary>
    ''' Builds one view model for the given ID, loads its data and makes it the collection's current
    ''' item.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of ConsultationEventServiceTypeViewModel))
        Dim _reply As New ServerObjectReplyContext(Of ConsultationEventServiceTypeViewModel)
        Dim _vm As ConsultationEventServiceTypeViewModel

        ' The proxy is disposed at End Using, including on the early error returns.
        Using _proxy As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            Dim _replyItem = Await _proxy.ConsultationEventServiceTypeLookupItemAsync(ID)
            ' On failure no view model is built and the reply carries only the proxy's error
            ' context.
            If Not _replyItem.Success Then
                _reply.SetError(_replyItem.ErrorContext, "")
                Return _reply
            End If
            _vm = New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel() With {.LKConsultationEventServiceTypeModel = _replyItem.Model}, False)
            Await _vm.InitialiseDataloadAsync()
            _reply.ReplyObject = _vm
            ' This runs only after the data load has finished, so the item that becomes current is
            ' already initialised.
            Await Me.SetCurrentListItemAsync(_vm)
        End Using

        Return _reply
    End Function


    ''' <summary>
    ''' An empty Predicate is passed to the proxy unchanged, and ClearList set to False keeps the
    ''' existing entries.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim _vm As ConsultationEventServiceTypeViewModel

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using _proxy As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            Dim _reply = Await _proxy.ConsultationEventServiceTypeLookupAsync(Predicate)
            If Not _reply.Success Then
                Return _reply.ToServerReplyContext
            End If
            ' Each model gets its own view model, constructed with this collection and awaited in
            ' turn.
            For Each _model In _reply.ModelList
                _vm = New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel() With {.LKConsultationEventServiceTypeModel = _model}, False)
                Await _vm.InitialiseDataloadAsync()
            Next '_model
        End Using

        ' KeepCurrent is applied once, after the proxy is disposed and every item has loaded.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' When ClearList is False, results for the activity plan are appended to what VmList already
    ''' holds.
    ''' </summary>
    Public Async Function GetLookupByActivityPlanAsync(ByVal ActivityPlan As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim _vm As ConsultationEventServiceTypeViewModel
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using _proxy As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            Dim _reply = Await _proxy.ConsultationEventServiceTypeLookupByActivityPlanAsync(ActivityPlan)
            If Not _reply.Success Then
                Return _reply.ToServerReplyContext
            End If
            For Each _model In _reply.ModelList
                ' The duplicate check runs only when appending, since a cleared list has nothing
                ' to clash with; if VmList holds ID A and the reply returns A and B, only B gets a
                ' new view model.
                If Not ClearList AndAlso Me.VmList.Any(Function(f) f.ConsultationEventServiceType = _model.ID) Then
                    Continue For
                End If
                _vm = New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel() With {.LKConsultationEventServiceTypeModel = _model}, False)
                Await _vm.InitialiseDataloadAsync
            Next '_model
        End Using
        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupByAuditionAsync(ByVal Audition As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim _vm As ConsultationEventServiceTypeViewModel
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using _proxy As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            Dim _reply = Await _proxy.ConsultationEventServiceTypeLookupByAuditionAsync(Audition)
            If Not _reply.Success Then
                Return _reply.ToServerReplyContext
            End If
            For Each _model In _reply.ModelList
                ' Applies the same append-only duplicate check as the activity plan lookup.
                If Not ClearList AndAlso Me.VmList.Any(Function(f) f.ConsultationEventServiceType = _model.ID) Then Continue For
                _vm = New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel() With {.LKConsultationEventServiceTypeModel = _model}, False)
                Await _vm.InitialiseDataloadAsync
            Next '_model
        End Using
        Return New ServerReplyContext()
    End Function

#End Region

End Class
