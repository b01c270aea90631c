' Loads hire lookups from the server, filtered by pupil, remission, resource group or resource
' type, and builds a HireViewModel for each returned record. Each method follows the same path:
' optionally clear VmList, open a HireProxy with UseMaster, call the matching lookup, stop on a
' failed reply, then create and await the load of one view model per record in reply order. With
' ClearList false, records whose ID already matches an entry in VmList are skipped, so successive
' calls can merge results from several filters.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModelCollection

#Region " Public Methods - Activity Lookup "

    ''' <summary>
    ''' Returns a list of all hires for a pupil ID
    ''' </summary>
    ''' <param name="PupilID">The pupilID to use for the lookup</param>
    ''' <returns>The server reply context</returns>
    Public Async Function GetLookupByPupilIDAsync(PupilID As Guid,
                                                  Optional ClearList As Boolean = True
                                                  ) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed reply leaves the list empty rather
        ' than holding the previous results.
        If ClearList = True Then Me.VmList.Clear()

        ' The Using block disposes the proxy on every exit, including the early return on failure.
        Using Proxy As New HireProxy(Me.UseMaster, False)
            Dim _Reply As ServerLKModelListReplyContext(Of LKHireModel) = Await Proxy.HireLookupByPupilIDAsync(PupilID)
            ' The failed reply is converted and returned, and no view models are built from it.
            If Not _Reply.Success Then Return _Reply.ToServerReplyContext

            For Each Rec In _Reply.ModelList
                If Not ClearList Then
                    ' Only checked when merging, and each existing entry is cast to
                    ' IPupilActivityViewModel, so every entry must implement it or the cast
                    ' throws. With ClearList true no check is made, so an ID repeated within one
                    ' reply is built twice.
                    If Me.VmList.Any(Function(r) CType(r, IPupilActivityViewModel).ID = Rec.ID) Then Continue For
                End If

                ' Nothing here adds to VmList directly; the view model is given this collection as
                ' its first argument, and each load is awaited before the next record, so records
                ' are handled one at a time.
                Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = Rec}, False).InitialiseDataloadAsync()
            Next
        End Using

        ' On success a new default context is returned rather than the lookup reply.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Returns a list of all hires for a Remission
    ''' </summary>
    ''' <param name="Remission">The Remission to use for the lookup</param>
    ''' <returns>The server reply context</returns>
    Public Async Function GetLookupByRemissionAsync(Remission As Guid,
                                                    Optional ClearList As Boolean = True
                                                    ) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear()

        Using Proxy As New HireProxy(Me.UseMaster, False)
            ' Same flow as the pupil lookup, keyed by remission.
            Dim _Reply As ServerLKModelListReplyContext(Of LKHireModel) = Await Proxy.HireLookupByRemissionAsync(Remission)
            If Not _Reply.Success Then Return _Reply.ToServerReplyContext

            For Each Rec In _Reply.ModelList
                If Not ClearList Then
                    If Me.VmList.Any(Function(r) CType(r, IPupilActivityViewModel).ID = Rec.ID) Then Continue For
                End If

                Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = Rec}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Returns a list of all hires for a ResourceGroup
    ''' </summary>
    ''' <param name="ResourceGroup">The ResourceGroup to use for the lookup</param>
    ''' <returns>The server reply context</returns>
    Public Async Function GetLookupByResourceGroupAsync(ResourceGroup As Guid,
                                                        Optional ClearList As Boolean = True
                                                        ) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear()

        Using Proxy As New HireProxy(Me.UseMaster, False)
            ' Same flow, keyed by resource group.
            Dim _Reply As ServerLKModelListReplyContext(Of LKHireModel) = Await Proxy.HireLookupByResourceGroupAsync(ResourceGroup)
            If Not _Reply.Success Then Return _Reply.ToServerReplyContext

            For Each Rec In _Reply.ModelList
                If Not ClearList Then
                    If Me.VmList.Any(Function(r) CType(r, IPupilActivityViewModel).ID = Rec.ID) Then Continue For
                End If

                Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = Rec}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Returns a list of all hires for a ResourceType
    ''' </summary>
    ''' <param name="ResourceType">The ResourceType to use for the lookup</param>
    ''' <returns>The server reply context</returns>
    Public Async Function GetLookupByResourceTypeAsync(ResourceType As Guid,
                                                       Optional ClearList As Boolean = True
                                                       ) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear()

        Using Proxy As New HireProxy(Me.UseMaster, False)
            ' Same flow, keyed by resource type; with ClearList false, hires already loaded by
            ' another filter are skipped by ID.
            Dim _Reply As ServerLKModelListReplyContext(Of LKHireModel) = Await Proxy.HireLookupByResourceTypeAsync(ResourceType)
            If Not _Reply.Success Then Return _Reply.ToServerReplyContext

            For Each Rec In _Reply.ModelList
                If Not ClearList Then
                    If Me.VmList.Any(Function(r) CType(r, IPupilActivityViewModel).ID = Rec.ID) Then Continue For
                End If

                Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = Rec}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function

#End Region

End Class
