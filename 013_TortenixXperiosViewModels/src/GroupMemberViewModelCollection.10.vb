' Fetches the group members tied to one invoice line for term 2, 3, 4 or 5 and loads them into
' this collection. Every method runs the same steps in order: query through a new GroupMemberProxy
' built with UseMaster, pass the reply and ClearList to LoadListAsync, then refresh lookups unless
' IsDependancyViewModel is set, and finally hand the reply back.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModelCollection

#Region " Methods "

#Region " Xperios : By Invoice Line "

#Region " Term 2 "

    Public Async Function GetItemsByTerm2InvoiceLineIDAsync(Term2InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        ' A fresh proxy is created per call, so the current UseMaster value is read at call time.
        Dim model = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelListByTerm2InvoiceLineIDAsync(Term2InvoiceLineID)
        Await Me.LoadListAsync(model, ClearList)
        ' When IsDependancyViewModel is True, LookupsLoaded keeps whatever value it had before.
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        ' The caller gets the server reply itself, not the loaded collection.
        Return model

    End Function

#End Region

#Region " Term 3 "

    Public Async Function GetItemsByTerm3InvoiceLineIDAsync(Term3InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim model = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelListByTerm3InvoiceLineIDAsync(Term3InvoiceLineID)
        Await Me.LoadListAsync(model, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return model

    End Function

#End Region

#Region " Term 4 "

    Public Async Function GetItemsByTerm4InvoiceLineIDAsync(Term4InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim model = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelListByTerm4InvoiceLineIDAsync(Term4InvoiceLineID)
        Await Me.LoadListAsync(model, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return model

    End Function

#End Region

#Region " Term 5 "

    Public Async Function GetItemsByTerm5InvoiceLineIDAsync(Term5InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        ' Term 5 differs from terms 2 to 4 only in the proxy method it calls.
        Dim model = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelListByTerm5InvoiceLineIDAsync(Term5InvoiceLineID)
        Await Me.LoadListAsync(model, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return model

    End Function

#End Region

#End Region

#End Region

End Class
