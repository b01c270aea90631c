Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModelCollection

#Region "Public Methods | Sub | Populate Collection"

    ''' <summary>
    ''' Populates the <see cref="GroupMemberViewModel"/>'s within this collection by their <see cref="Pupil"/> data.
    ''' </summary>
    ''' <param name="PupilID">
    ''' The unique ID of the Pupil
    ''' </param>
    ''' <param name="ClearList">
    ''' Optional. Default value is 'true'. If set to 'true', the list will be cleared before the 
    ''' data is loaded. If set to 'false', the data will be appended to the end of the list.
    ''' </param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Async Function GetLookupByPupilIDAsync(
        ByVal PupilID As Guid,
        Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the lookup, so a failed lookup leaves the list empty rather than
        ' keeping its earlier entries.
        If ClearList Then Me.VmList.Clear()

        ' The Using block disposes the proxy on every exit, including the early return on failure
        ' and any exception from a detail load.
        Using Proxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim ProxyReply = Await Proxy.GroupMemberLookupByPupilIDAsync(PupilID)
            ' On failure nothing from the reply is loaded, and the proxy's own reply is passed
            ' back to the caller.
            If ProxyReply.Success = False Then Return ProxyReply.ToServerReplyContext
            For Each Model As LKGroupMemberModel In ProxyReply.ModelList

                If ClearList = False Then
                    ' This check runs only when appending. A model is skipped if an existing entry
                    ' has it as its ID.
                    If Me.VmList.Any(Function(v) v.ID = Model.ID) Then Continue For
                End If

                Dim Vm As New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Model}, False)
                ' Details load one entry at a time, in reply order. An exception here stops the
                ' remaining entries and leaves those already created in place.
                Await Vm.InitialiseDataloadAsync
            Next
        End Using
        ' The proxy reply is returned only on failure. A completed load returns a new
        ' ServerReplyContext.
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Populates the <see cref="GroupMemberViewModel"/>'s within this collection given a particular
    ''' <see cref="Subject"/> or <see cref="Pupil"/> <see cref="Remission"/> ID.
    ''' </summary>
    ''' <param name="Remission">
    ''' The unique ID of the <see cref="Remission"/> of a comment or <see cref="Subject"/>.
    ''' </param>
    ''' <param name="ClearList">
    ''' Optional. Default value is 'true'. If set to 'true', the list will be cleared before the 
    ''' data is loaded. If set to 'false', the data will be appended to the end of the list.
    ''' </param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Async Function GetLookupByRemissionAsync(
        ByVal Remission As Guid,
        Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' As with the pupil lookup, the list is cleared before the call, so a failure leaves it
        ' empty.
        If ClearList Then Me.VmList.Clear()

        Using Proxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim ProxyReply = Await Proxy.GroupMemberLookupByRemissionAsync(Remission)
            If ProxyReply.Success = False Then Return ProxyReply.ToServerReplyContext
            For Each Model As LKGroupMemberModel In ProxyReply.ModelList

                If ClearList = False Then
                    ' Only applied when appending; matches on ID.
                    If Me.VmList.Any(Function(v) v.ID = Model.ID) Then Continue For
                End If

                Dim Vm As New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Model}, False)
                Await Vm.InitialiseDataloadAsync
            Next
        End Using
        ' A completed load returns a new ServerReplyContext, not the proxy reply.
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Populates the <see cref="GroupMemberViewModel"/>'s within this collection given a particular
    ''' <see cref="Subject"/> Identifier.
    ''' </summary>
    ''' <param name="Subject">
    ''' The unique ID of the Subject
    ''' </param>
    ''' <param name="ClearList">
    ''' Optional. Default value is 'true'. If set to 'true', the list will be cleared before the 
    ''' data is loaded. If set to 'false', the data will be appended to the end of the list.
    ''' </param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Async Function GetLookupBySubjectAsync(
        ByVal Subject As Guid,
        Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Cleared before the lookup, so a failed lookup still empties the list.
        If ClearList Then Me.VmList.Clear()

        Using Proxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim ProxyReply = Await Proxy.GroupMemberLookupBySubjectAsync(Subject)
            If ProxyReply.Success = False Then Return ProxyReply.ToServerReplyContext
            For Each Model As LKGroupMemberModel In ProxyReply.ModelList

                If ClearList = False Then
                    ' Only applied when appending; matches on ID.
                    If Me.VmList.Any(Function(v) v.ID = Model.ID) Then Continue For
                End If

                Dim Vm As New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Model}, False)
                Await Vm.InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Populates the <see cref="GroupMemberViewModel"/>'s within this collection given a particular
    ''' Subsidy Identifier.
    ''' </summary>
    ''' <param name="Subsidy">
    ''' The unique ID of the Subsidy
    ''' </param>
    ''' <param name="ClearList">
    ''' Optional. Default value is 'true'. If set to 'true', the list will be cleared before the 
    ''' data is loaded. If set to 'false', the data will be appended to the end of the list.
    ''' </param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Async Function GetLookupBySubsidyAsync(
        ByVal Subsidy As Guid,
        Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Cleared before the lookup, so a failed lookup still empties the list.
        If ClearList Then Me.VmList.Clear()

        Using Proxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim ProxyReply = Await Proxy.GroupMemberLookupBySubsidyAsync(Subsidy)
            If ProxyReply.Success = False Then Return ProxyReply.ToServerReplyContext
            For Each Model As LKGroupMemberModel In ProxyReply.ModelList

                If ClearList = False Then
                    ' Only applied when appending; matches on ID.
                    If Me.VmList.Any(Function(v) v.ID = Model.ID) Then Continue For
                End If

                Dim Vm As New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Model}, False)
                Await Vm.InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext

    End Function

#End Region

End Class
