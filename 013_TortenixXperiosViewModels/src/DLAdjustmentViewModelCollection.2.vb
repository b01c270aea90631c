' Fetches DLAdjustmentModel lists filtered by one Guid key (remission, service type, subsidy or
' creator) and loads them into this collection. Every method runs the same sequence: create a
' DLAdjustmentProxy with UseMaster, await the matching proxy query, pass the reply to
' LoadListAsync, then load lookups unless IsDependancyViewModel is set. The reply context is
' returned unchanged to the caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLAdjustmentViewModelCollection

#Region " ~~~ Methods ~~~ "

#Region " ~~~ DLAdjustment Methods ~~~ "

    Public Async Function GetItemsByRemissionAsync(ByVal Remission As Guid,
                                                   Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))

        ' A new proxy is built on every call, passing UseMaster and False, so no proxy is kept
        ' between calls.
        Dim proxy As DLAdjustmentProxy = New DLAdjustmentProxy(Me.UseMaster, False)
        Dim rc As ServerModelListReplyContext(Of DLAdjustmentModel) = Await proxy.GetDLAdjustmentModelListByRemissionAsync(Remission)

        ' The list is loaded before lookups, with ClearList forwarded as given (False by default).
        Await Me.LoadListAsync(rc, ClearList)

        ' When IsDependancyViewModel is True, lookups are skipped and LookupsLoaded keeps its
        ' earlier value.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()

        End If

        ' Returns the same reply context that was just loaded.
        Return rc

    End Function

    Public Async Function GetItemsByServiceTypeAsync(ByVal ServiceType As Guid,
                                                   Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))

        Dim proxy As DLAdjustmentProxy = New DLAdjustmentProxy(Me.UseMaster, False)
        Dim rc As ServerModelListReplyContext(Of DLAdjustmentModel) = Await proxy.GetDLAdjustmentModelListByServiceTypeAsync(ServiceType)

        Await Me.LoadListAsync(rc, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()

        End If

        Return rc

    End Function

    ''' <summary>
    ''' Same sequence as the other queries, filtered by subsidy.
    ''' </summary>
    Public Async Function GetItemsBySubsidyAsync(ByVal Subsidy As Guid,
                                                   Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))

        Dim proxy As DLAdjustmentProxy = New DLAdjustmentProxy(Me.UseMaster, False)
        Dim rc As ServerModelListReplyContext(Of DLAdjustmentModel) = Await proxy.GetDLAdjustmentModelListBySubsidyAsync(Subsidy)

        Await Me.LoadListAsync(rc, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()

        End If

        Return rc

    End Function

    ''' <summary>
    ''' Same sequence again, filtered by the creator's Guid.
    ''' </summary>
    Public Async Function GetItemsByCreatedByAsync(ByVal CreatedBy As Guid,
                                                    Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))

        Dim proxy As DLAdjustmentProxy = New DLAdjustmentProxy(Me.UseMaster, False)
        Dim rc As ServerModelListReplyContext(Of DLAdjustmentModel) = Await proxy.GetDLAdjustmentModelListByCreatedByAsync(CreatedBy)

        Await Me.LoadListAsync(rc, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()

        End If

        Return rc

    End Function

#End Region

#End Region

End Class
