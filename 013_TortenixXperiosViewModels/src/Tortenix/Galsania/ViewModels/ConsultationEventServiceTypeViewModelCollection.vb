' Loads lookup rows of consultation event service types from the server into this collection,
' keyed by centre, consultation event, event or exam session. All four methods run the same steps:
' optionally clear VmList, open a proxy, await one lookup call, stop on a failed reply, then build
' and initialise one view model per returned row. VmList is the state they share, so calling one
' method with ClearList False after another merges both result sets.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Xperios.ViewModels

Partial Public Class ConsultationEventServiceTypeViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventServiceTypeViewModel)


    ''' <summary>
    ''' Fills the list with lookup entries for one centre. With ClearList False, the current entries
    ''' are kept, and a returned entry is skipped when its ID matches an ID already in
    ''' the list, so lookups can be merged.
    ''' </summary>
    Public Async Function GetLookupByCentreIDAsync(ByVal CentreID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The clear happens before the server call, so a failed lookup with ClearList True leaves
        ' the list empty rather than unchanged.
        If ClearList Then
            Me.VmList.Clear()
        End If

        ' The proxy is disposed when the Using block ends, including on the early return after a
        ' failed reply.
        Using DataProxy As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            Dim LRC As ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel) = Await DataProxy.ConsultationEventServiceTypeLookupByCentreIDAsync(CentreID)

            ' On failure the reply is converted and passed back, and no rows from this call are
            ' loaded.
            If LRC.Success = False Then
                Return LRC.ToServerReplyContext
            End If

            For Each LKM As LKConsultationEventServiceTypeModel In LRC.ModelList
                ' The ID check runs only when merging. With ClearList True, rows that repeat an ID
                ' within one reply are all loaded. For example, if the list holds A and B and the
                ' reply returns B and C, B is skipped and only C is loaded.
                If ClearList = False Then
                    If Me.VmList.Any(Function(e) e.ID = LKM.ID) Then
                        Continue For
                    End If
                End If

                ' The new view model receives this collection as its first argument, and this
                ' method never adds it to VmList itself. Each row is awaited in turn, so rows load
                ' one after another in reply order.
                Await New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel With {.LKConsultationEventServiceTypeModel = LKM}, False).InitialiseDataloadAsync
            Next

        End Using

        ' Success is reported with a new default reply context, not the server's reply.
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Same steps as the centre lookup, keyed by a consultation event ID, including the
    ''' clear-before-call and merge-by-ID behaviour.
    ''' </summary>
    Public Async Function GetLookupByConsultationEventAsync(ByVal ConsultationEvent As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using DataProxy As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            Dim LRC As ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel) = Await DataProxy.ConsultationEventServiceTypeLookupByConsultationEventAsync(ConsultationEvent)

            If LRC.Success = False Then
                Return LRC.ToServerReplyContext
            End If

            For Each LKM As LKConsultationEventServiceTypeModel In LRC.ModelList
                If ClearList = False Then
                    If Me.VmList.Any(Function(e) e.ID = LKM.ID) Then
                        Continue For
                    End If
                End If

                Await New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel With {.LKConsultationEventServiceTypeModel = LKM}, False).InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Same steps, keyed by an event ID and calling the proxy's event lookup.
    ''' </summary>
    Public Async Function GetLookupByEventIDAsync(ByVal EventID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using DataProxy As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            Dim LRC As ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel) = Await DataProxy.ConsultationEventServiceTypeLookupByEventIDAsync(EventID)

            If LRC.Success = False Then
                Return LRC.ToServerReplyContext
            End If

            For Each LKM As LKConsultationEventServiceTypeModel In LRC.ModelList
                If ClearList = False Then
                    If Me.VmList.Any(Function(e) e.ID = LKM.ID) Then
                        Continue For
                    End If
                End If

                Await New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel With {.LKConsultationEventServiceTypeModel = LKM}, False).InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Same steps, keyed by an exam session ID.
    ''' </summary>
    Public Async Function GetLookupByExamSessionAsync(ByVal ExamSession As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using DataProxy As New ConsultationEventServiceTypeProxy(Me.UseMaster, False)
            Dim LRC As ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel) = Await DataProxy.ConsultationEventServiceTypeLookupByExamSessionAsync(ExamSession)

            If LRC.Success = False Then
                Return LRC.ToServerReplyContext
            End If

            For Each LKM As LKConsultationEventServiceTypeModel In LRC.ModelList
                If ClearList = False Then
                    ' Each skip check scans the whole current list, so merging costs grow with
                    ' list size times reply size.
                    If Me.VmList.Any(Function(e) e.ID = LKM.ID) Then
                        Continue For
                    End If
                End If

                Await New ConsultationEventServiceTypeViewModel(Me, True, Nothing, New LKConsultationEventServiceTypeViewModel With {.LKConsultationEventServiceTypeModel = LKM}, False).InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()
    End Function

End Class

End Namespace
