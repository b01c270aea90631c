Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ApplicationLineViewModelCollection

#Region "Methods"

    ''' <summary>
    ''' Method that gets a list of Application Lines for a specific Resource Group and loads a view model list
    ''' </summary>
    ''' <param name="ResourceGroup">Requested Resource Group</param>
    ''' <returns>Server context with the list loaded</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByResourceGroupAsync(ResourceGroup As Guid, Optional IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of Models.ApplicationLineModel))
        Dim rc As ServerModelListReplyContext(Of Models.ApplicationLineModel)

        ' A new proxy is created on every call. UseMaster is passed through, and the
        ' dependants mask goes to the proxy unchanged, 0 by default.
        rc = Await New DataProxy.ApplicationLineProxy(UseMaster, False).GetApplicationLineModelListByResourceGroupAsync(ResourceGroup, IncludeApplicationLineDependantsMask)
        ' The lines are loaded before lookups are requested, so an exception from
        ' LoadLookupsAsync still leaves the lines in the list.
        Await LoadListAsync(rc, True)
        ' Lookups are loaded only for a standalone list. A list that belongs to another record
        ' skips them, so LookupsLoaded keeps whatever value it already had.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' The reply is returned after the list has been loaded from it, so callers can still
        ' inspect the server result.
        Return rc

    End Function

    ''' <summary>
    ''' Method that gets a list of Application Lines for a specific Service Type and loads a view model list
    ''' </summary>
    ''' <param name="ServiceType">Requested Service Type</param>
    ''' <returns>Server context with the list loaded</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByServiceTypeAsync(ServiceType As Guid, Optional IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of Models.ApplicationLineModel))
        Dim rc As ServerModelListReplyContext(Of Models.ApplicationLineModel)

        rc = Await New DataProxy.ApplicationLineProxy(UseMaster, False).GetApplicationLineModelListByServiceTypeAsync(ServiceType, IncludeApplicationLineDependantsMask)
        Await LoadListAsync(rc, True)
        ' As with resource groups, a list owned by another record skips lookup loading.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return rc

    End Function

    ''' <summary>
    ''' Method that gets a list of Application Lines for a specific Subject and loads a view model list
    ''' </summary>
    ''' <param name="Subject">Requested Subject</param>
    ''' <returns>Server context with the list loaded</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsBySubjectAsync(Subject As Guid, Optional IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of Models.ApplicationLineModel))
        Dim rc As ServerModelListReplyContext(Of Models.ApplicationLineModel)

        rc = Await New DataProxy.ApplicationLineProxy(UseMaster, False).GetApplicationLineModelListBySubjectAsync(Subject, IncludeApplicationLineDependantsMask)
        Await LoadListAsync(rc, True)
        ' As with resource groups, a list owned by another record skips lookup loading.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return rc

    End Function

    ''' <summary>
    ''' Method that gets a list of Application Lines for a specific Previous Schooling record and loads a view model list
    ''' </summary>
    ''' <param name="TransferedFrom">Requested Previous Schooling</param>
    ''' <returns>Server context with the list loaded</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByTransferedFromAsync(TransferedFrom As Guid, Optional IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of Models.ApplicationLineModel))
        Dim rc As ServerModelListReplyContext(Of Models.ApplicationLineModel)

        rc = Await New DataProxy.ApplicationLineProxy(UseMaster, False).GetApplicationLineModelListByTransferedFromAsync(TransferedFrom, IncludeApplicationLineDependantsMask)
        Await LoadListAsync(rc, True)
        ' As with resource groups, a list owned by another record skips lookup loading.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return rc

    End Function

#End Region


End Class
