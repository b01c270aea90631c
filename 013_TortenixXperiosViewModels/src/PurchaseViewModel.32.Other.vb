Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PurchaseViewModel
    Public Async Function EnsureBooker_BookerLKLoadedAsync() As Task
        ' Unlike the lookups above, this reloads on every call, resumes on the captured context
        ' and raises no change event.
        Dim msg = Await (New BookerProxy(UseMaster, False)).BookerLookupAsync("")
        Dim modelList = New List(Of ViewModels.LKBookerViewModel)
        If msg.Success Then
            For Each model In msg.ModelList
                modelList.Add(New LKBookerViewModel() With {.LKBookerModel = model})
            Next
            Me.BookerLK = modelList
        Else
            Me.BookerLK = New List(Of ViewModels.LKBookerViewModel)
        End If

    End Function
    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
        ' Same rules as the booker reload: it fetches on every call, and a failed lookup gives an
        ' empty list.
        Dim msg = Await (New DebtorProxy(UseMaster, False)).DebtorLookupAsync("")
        Dim modelList = New List(Of ViewModels.LKDebtorViewModel)
        If msg.Success Then
            For Each model In msg.ModelList
                modelList.Add(New LKDebtorViewModel() With {.LKDebtorModel = model})
            Next
            Me.DebtorLK = modelList
        Else
            Me.DebtorLK = New List(Of ViewModels.LKDebtorViewModel)
        End If

    End Function

End Class
