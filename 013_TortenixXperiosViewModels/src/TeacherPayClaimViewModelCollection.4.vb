' Loads teacher pay claims into this collection through a data proxy. It can load lookup rows by
' processed date, optionally also by teacher, a single full record by ID, or a page of full
' records. Each method awaits the proxy and stops on an unsuccessful reply. Every returned model
' is wrapped in a TeacherPayClaimViewModel that is given this collection, and each one's
' InitialiseDataloadAsync is awaited before the next is built.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TeacherPayClaimViewModelCollection

    Public Async Function GetLookupByPayClaimProcessedAsync(PayClaimProcessed As Date, Optional ClearList As Boolean = True) As Task(Of Tortenix.Xperios.Core.ServerReplyContext) ' Take lookup model into viewmodel.
        ' Clearing happens before the fetch, so a failed reply leaves an empty list rather than
        ' the previous contents; pass False to append to what is already loaded.
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using DataProxy As New Tortenix.Xperios.DataProxy.TeacherPayClaimProxy(UseMaster, False)
            Dim ModelReply As Tortenix.Xperios.Core.ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKTeacherPayClaimModel) =
                    Await DataProxy.TeacherPayClaimLookupByPayClaimProcessedAsync(PayClaimProcessed)
            ' A failed reply is converted and returned, and no view models are built.
            If ModelReply.Success = False Then
                Return ModelReply.ToServerReplyContext
            End If

            ' Load items that were found.
            For Each ListItem As Tortenix.Xperios.Models.LKTeacherPayClaimModel In ModelReply.ModelList
                ' Lookup rows go in as the fourth argument, wrapped in an
                ' LKTeacherPayClaimViewModel, with Nothing passed where a full model would go.
                Await New TeacherPayClaimViewModel(Me, True, Nothing, New LKTeacherPayClaimViewModel With {.LKTeacherPayClaimModel = ListItem}, False).InitialiseDataloadAsync()
            Next
        End Using
        ' Success returns a new ServerReplyContext, not the proxy reply.
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function
    Public Async Function GetLookupByTeacherIDPayClaimProcessedAsync(TeacherID As Guid, PayClaimProcessed As Date, Optional ClearList As Boolean = True) As Task(Of Tortenix.Xperios.Core.ServerReplyContext) ' Take lookup model into viewmodel.
        ' Same clear-before-fetch behaviour as the processed-date lookup; the teacher ID narrows
        ' the proxy query.
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using DataProxy As New Tortenix.Xperios.DataProxy.TeacherPayClaimProxy(UseMaster, False)
            Dim ModelReply As Tortenix.Xperios.Core.ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKTeacherPayClaimModel) =
                    Await DataProxy.TeacherPayClaimLookupByTeacherIDPayClaimProcessedAsync(TeacherID, PayClaimProcessed)
            If ModelReply.Success = False Then
                Return ModelReply.ToServerReplyContext
            End If

            ' Load items that were found.
            For Each ListItem As Tortenix.Xperios.Models.LKTeacherPayClaimModel In ModelReply.ModelList
                Await New TeacherPayClaimViewModel(Me, True, Nothing, New LKTeacherPayClaimViewModel With {.LKTeacherPayClaimModel = ListItem}, False).InitialiseDataloadAsync()
            Next
        End Using
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function
    Public Overloads Async Function GetItemAsync(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim ModelReply As Tortenix.Xperios.Core.ServerModelReplyContext(Of Tortenix.Xperios.Models.TeacherPayClaimModel) =
                Await New DataProxy.TeacherPayClaimProxy(UseMaster).GetTeacherPayClaimModelAsync(ID)
        ' Only a successful reply that carries a model replaces the list; otherwise VmList keeps
        ' its contents and the reply is still returned.
        If ModelReply.Success = True AndAlso Not ModelReply.Model Is Nothing Then
            Me.VmList.Clear()
            Await New TeacherPayClaimViewModel(Me, True, ModelReply.Model).InitialiseDataloadAsync()
            ' A dependency collection skips loading lookups.
            If Me.IsDependancyViewModel = False Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
        Return ModelReply
    End Function
    ''' <summary>
    ''' LoadListAsync gets True only for the first page, so Offset 0 with Take 20 passes True and
    ''' Offset 20 passes False. Whether archived records are included comes from the shared
    ''' XperiosViewModel.IncludeArchive setting.
    ''' </summary>
    Public Overloads Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Using DataProxy As New Tortenix.Xperios.DataProxy.TeacherPayClaimProxy(UseMaster)
            Dim ModelReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TeacherPayClaimModel) =
                    Await DataProxy.GetTeacherPayClaimModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Load this list with VMs.
            Await Me.LoadListAsync(ModelReply, Offset = 0)

            Return ModelReply.ToServerReplyContext
        End Using
    End Function

End Class
