' Fetches group member lists filtered by one Guid key and loads them into this collection. Each
' method builds a new GroupMemberProxy with UseMaster, awaits the filtered list and passes it with
' ClearList to LoadListAsync. Unless IsDependancyViewModel is set, it then awaits LoadLookupsAsync
' and stores the result in LookupsLoaded. The proxy reply is returned only after both steps
' finish.
Imports System.Net.Mail
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Attributes
Imports Tortenix.Xperios.Core.Services
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore.Data.ViewModels
Imports System.ComponentModel.DataAnnotations

Partial Public Class GroupMemberViewModelCollection


#Region "Methods"

    ''' <summary>
    ''' Lookups are loaded only after LoadListAsync has completed, so the list is filled before
    ''' LookupsLoaded changes.
    ''' </summary>
    Public Async Function GetItemsByBursary2Async(ByVal Bursary2 As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        ' A new proxy is created on every call, and none is kept between calls.
        Dim _Result = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelListByBursary2Async(Bursary2)
        Await LoadListAsync(_Result, ClearList)
        ' A dependency view model skips lookup loading and leaves LookupsLoaded as it was.
        If Not Me.IsDependancyViewModel Then
            'Lookup data
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return _Result
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByBursary2Async, keyed on Debtor.
    ''' </summary>
    Public Async Function GetItemsByDebtorAsync(ByVal Debtor As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim _Result = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelListByDebtorAsync(Debtor)
        Await LoadListAsync(_Result, ClearList)
        If Not Me.IsDependancyViewModel Then
            'Lookup data
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return _Result
    End Function

    ''' <summary>
    ''' Same flow, keyed on DiscountCodeID.
    ''' </summary>
    Public Async Function GetItemsByDiscountCodeIDAsync(ByVal DiscountCodeID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim _Result = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelListByDiscountCodeIDAsync(DiscountCodeID)
        Await LoadListAsync(_Result, ClearList)
        If Not Me.IsDependancyViewModel Then
            'Lookup data
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return _Result
    End Function

    ''' <summary>
    ''' Same flow, keyed on Term1InvoiceLineID.
    ''' </summary>
    Public Async Function GetItemsByTerm1InvoiceLineIDAsync(ByVal Term1InvoiceLineID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim _Result = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelListByTerm1InvoiceLineIDAsync(Term1InvoiceLineID)
        Await LoadListAsync(_Result, ClearList)
        If Not Me.IsDependancyViewModel Then
            'Lookup data
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        ' Callers get the proxy reply itself, not the collection's contents.
        Return _Result
    End Function

#End Region

End Class
