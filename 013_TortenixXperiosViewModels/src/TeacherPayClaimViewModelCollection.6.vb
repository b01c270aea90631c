' Fetches teacher pay claim lists from the server and loads them into this collection, filtered by
' teacher, by contract, by processed date, or by teacher and processed date together. Each method
' builds a new proxy from the shared UseMaster setting and awaits the server reply. It then passes
' that reply to LoadListAsync with the ClearList flag, refreshes lookups unless this is a
' dependency view model, and returns the reply to the caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimViewModelCollection

#Region "Variables"

#End Region

#Region "TeacherIDAsync"

    Public Async Function GetItemsByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))

        ' A fresh proxy is created for every call, and its second constructor argument is False in
        ' every method here.
        Dim RetVal As ServerModelListReplyContext(Of TeacherPayClaimModel) = Await (New TeacherPayClaimProxy(UseMaster, False)).GetTeacherPayClaimModelListByTeacherIDAsync(TeacherID)

        Await LoadListAsync(RetVal, ClearList)

        ' Lookups load only after the list has loaded, and only when this collection is not a
        ' dependency view model; otherwise LookupsLoaded keeps its previous value.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return RetVal

    End Function
#End Region

#Region "TeacherContractAsync"

    Public Async Function GetItemsByTeacherContractAsync(TeacherContract As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))

        Dim RetVal As ServerModelListReplyContext(Of TeacherPayClaimModel) = Await (New TeacherPayClaimProxy(UseMaster, False)).GetTeacherPayClaimModelListByTeacherContractAsync(TeacherContract)

        Await LoadListAsync(RetVal, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return RetVal

    End Function
#End Region

#Region "PayClaimProcessedAsync"

    ''' <summary>
    ''' A Nothing date is passed to the proxy as it is, and this method does not interpret it.
    ''' </summary>
    Public Async Function GetItemsByPayClaimProcessedAsync(PayClaimProcessed? As Date, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))

        Dim RetVal As ServerModelListReplyContext(Of TeacherPayClaimModel) = Await (New TeacherPayClaimProxy(UseMaster, False)).GetTeacherPayClaimModelListByPayClaimProcessedAsync(PayClaimProcessed)

        Await LoadListAsync(RetVal, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return RetVal

    End Function
#End Region

#Region "TeacherPayClaimProcessedAsync"

    ''' <summary>
    ''' Both filters go to the server in a single proxy call rather than being combined from two
    ''' separate fetches.
    ''' </summary>
    Public Async Function GetItemsByTeacherIDPayClaimProcessedAsync(TeacherID As Guid, PayClaimProcessed? As Date, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))

        Dim RetVal As ServerModelListReplyContext(Of TeacherPayClaimModel) = Await (New TeacherPayClaimProxy(UseMaster, False)).GetTeacherPayClaimModelListByTeacherIDPayClaimProcessedAsync(TeacherID, PayClaimProcessed)

        Await LoadListAsync(RetVal, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return RetVal

    End Function
#End Region


End Class
