Imports System.Collections.ObjectModel
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region " Lookup Collection Loads "
    ''' <summary>
    ''' Retrieves all event delegate records for Interest Source.
    ''' </summary>
    ''' <param name="InterestSource">The unique identifier of the interest source.</param>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function GetLookupByInterestSourceAsync(InterestSource As Guid,
                                                         Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        '   Firstly clear the list.
        If ClearList Then
            Me.VmList.Clear
        End If

        '   Create a new instance of the data proxy.
        Using DbContext As New EventDelegateProxy(Me.UseMaster, False)

            '   Now perform the lookup.
            Dim LookupReply As ServerLKModelListReplyContext(Of LKEventDelegateModel) = Await DbContext.EventDelegateLookupByInterestSourceAsync(InterestSource)

            '   Check the reply.
            If LookupReply.Success = False Then Return LookupReply.ToServerReplyContext

            '   Loop over the results.
            For Each M In LookupReply.ModelList

                '   Check if we should be ignoring this one.
                If Not ClearList AndAlso Me.VmList.Any(Function(Item) DirectCast(Item, EventDelegateViewModel).EventDelegate = M.EventDelegate) Then Continue For

                '   Create the view model.
                Dim ViewModel As New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {
            .LKEventDelegateModel = M}, False)

                '   Perform data load.
                Await ViewModel.InitialiseDataloadAsync

            Next

            Return New ServerReplyContext

        End Using

    End Function

    ''' <summary>
    ''' Retrieves all event delegate records for Leave Reason.
    ''' </summary>
    ''' <param name="LeaveReason">The unique identifier of the leave reason.</param>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function GetLookupByLeaveReasonAsync(LeaveReason As Guid,
                                                      Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        '   Firstly clear the list.
        If ClearList Then
            Me.VmList.Clear
        End If

        '   Create a new instance of the data proxy.
        Using DbContext As New EventDelegateProxy(Me.UseMaster, False)

            '   Now perform the lookup.
            Dim LookupReply As ServerLKModelListReplyContext(Of LKEventDelegateModel) = Await DbContext.EventDelegateLookupByLeaveReasonAsync(LeaveReason)

            '   Check the reply.
            If LookupReply.Success = False Then Return LookupReply.ToServerReplyContext

            '   Loop over the results.
            For Each M In LookupReply.ModelList

                '   Check if we should be ignoring this one.
                If Not ClearList AndAlso Me.VmList.Any(Function(Item) DirectCast(Item, EventDelegateViewModel).EventDelegate = M.EventDelegate) Then Continue For

                '   Create the view model.
                Dim ViewModel As New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {
            .LKEventDelegateModel = M}, False)

                '   Perform data load.
                Await ViewModel.InitialiseDataloadAsync

            Next

            Return New ServerReplyContext

        End Using

    End Function

    ''' <summary>
    ''' Retrieves all event delegate records for Additional Information Form.
    ''' </summary>
    ''' <param name="AdditionalInformationForm">The unique identifier of the additional information form.</param>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function GetLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid,
                                                                    Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        '   Firstly clear the list.
        If ClearList Then
            Me.VmList.Clear
        End If

        '   Create a new instance of the data proxy.
        Using DbContext As New EventDelegateProxy(Me.UseMaster, False)

            '   Now perform the lookup.
            Dim LookupReply As ServerLKModelListReplyContext(Of LKEventDelegateModel) = Await DbContext.EventDelegateLookupByAdditionalInformationFormAsync(AdditionalInformationForm)

            '   Check the reply.
            If LookupReply.Success = False Then Return LookupReply.ToServerReplyContext

            '   Loop over the results.
            For Each M In LookupReply.ModelList

                '   Check if we should be ignoring this one.
                If Not ClearList AndAlso Me.VmList.Any(Function(Item) DirectCast(Item, EventDelegateViewModel).EventDelegate = M.EventDelegate) Then Continue For

                '   Create the view model.
                Dim ViewModel As New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {
            .LKEventDelegateModel = M}, False)

                '   Perform data load.
                Await ViewModel.InitialiseDataloadAsync

            Next

            Return New ServerReplyContext

        End Using

    End Function


    ''' <summary>
    ''' Retrieves all event delegate records for Pupil ID.
    ''' </summary>
    ''' <param name="PupilID">The unique identifier of the pupil.</param>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function GetLookupByPupilIDAsync(PupilID As Guid,
                                                  Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        '   Firstly clear the list.
        If ClearList Then
            Me.VmList.Clear
        End If

        '   Create a new instance of the data proxy.
        Using DbContext As New EventDelegateProxy(Me.UseMaster, False)

            '   Now perform the lookup.
            Dim LookupReply As ServerLKModelListReplyContext(Of LKEventDelegateModel) = Await DbContext.EventDelegateLookupByPupilIDAsync(PupilID)

            '   Check the reply.
            If LookupReply.Success = False Then Return LookupReply.ToServerReplyContext

            '   Loop over the results.
            For Each M In LookupReply.ModelList

                '   Check if we should be ignoring this one.
                If Not ClearList AndAlso Me.VmList.Any(Function(Item) DirectCast(Item, EventDelegateViewModel).EventDelegate = M.EventDelegate) Then Continue For

                '   Create the view model.
                Dim ViewModel As New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {
            .LKEventDelegateModel = M}, False)

                '   Perform data load.
                Await ViewModel.InitialiseDataloadAsync

            Next

            Return New ServerReplyContext

        End Using

    End Function


#End Region

End Class
