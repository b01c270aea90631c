' Fills the collection's VmList with PurchaseViewModel entries built from PurchaseProxy replies:
' lookup entries by VAT code, one full purchase, a paged list, or all purchases for an academic
' year. Each method awaits the proxy call before building or loading view models, and each
' PurchaseViewModel it creates gets Me as its first argument and is awaited through
' InitialiseDataloadAsync. GetItemAsync and GetItemsByAcademicYearAsync then load lookups, unless
' IsDependancyViewModel is set.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks

Partial Public Class PurchaseViewModelCollection
    Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

#Region " Methods "

    Public Async Function GetLookupByVATCodeAsync(ByVal VATCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            ' Clearing happens before the proxy call, so a failed reply still leaves the list
            ' empty.
            VmList.Clear()
        End If
        Using _Proxy As New PurchaseProxy(UseMaster, False)
            Dim _reply As ServerLKModelListReplyContext(Of LKPurchaseModel) = Await _Proxy.PurchaseLookupByVATCodeAsync(VATCode)
            If Not _reply.Success Then Return _reply.ToServerReplyContext
            'Now insert the entries that don't already exist...
            For Each lkModel As LKPurchaseModel In _reply.ModelList
                Dim _lkModel As LKPurchaseModel = lkModel
                ' When appending, entries whose ID already matches a PurchaseID in VmList are
                ' skipped; with ClearList set no check is made.
                If Not ClearList AndAlso VmList.Any(Function(ss) ss.PurchaseID = _lkModel.ID) Then Continue For
                Await New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = _lkModel}, False).InitialiseDataloadAsync
            Next
        End Using
        ' On success a fresh ServerReplyContext is returned, not the proxy reply.
        Return New ServerReplyContext
    End Function

    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim _reply As ServerModelReplyContext(Of PurchaseModel) = Await New PurchaseProxy(UseMaster, False).GetPurchaseModelAsync(ID)
        ' The list is cleared only once a model has arrived; a failed or empty reply leaves
        ' existing entries untouched.
        If _reply.Success AndAlso _reply.Model IsNot Nothing Then
            VmList.Clear()
            Await New PurchaseViewModel(Me, True, _reply.Model, Nothing, False).InitialiseDataloadAsync()
            'Ensure the lookups are available...
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        Return _reply
    End Function

    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Using _Proxy As New PurchaseProxy(UseMaster, False)
            Dim _reply As ServerModelListReplyContext(Of PurchaseModel) = Await _Proxy.GetPurchaseModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset = 0 acts as the clear flag: the first page replaces the list, while a later
            ' page, such as Offset 50, is passed False.
            Await LoadListAsync(_reply, Offset = 0)
            Return _reply.ToServerReplyContext
        End Using
    End Function

    Public Async Function GetItemsByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
        Dim _reply As ServerModelListReplyContext(Of PurchaseModel) = Await New PurchaseProxy(UseMaster, False).GetPurchaseModelListByAcademicYearAsync(AcademicYear)
        ' The reply goes to LoadListAsync whatever its Success value, and lookups still load
        ' afterwards.
        Await LoadListAsync(_reply, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return _reply
    End Function

#End Region

End Class
