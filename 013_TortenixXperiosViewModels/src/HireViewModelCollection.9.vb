Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Text.Json

Partial Public Class HireViewModelCollection

#Region "GetItemsBy... Additional Methods"


#Region "ByTerm1InvoiceLineID"



#End Region



#End Region


#Region "Standard Methods"


#Region "Service Methods"

#Region "GetItemsBy..."

    ''' <summary>
    ''' Gets a list of Hire viewmodels by the Term1InvoiceLineID column
    ''' </summary>
    ''' <param name="Term1InvoiceLineID">The guid to find Term1InvoiceLineID by</param>
    ''' <param name="ClearList">Optional, tells the function to clear the list or not before adding assigning items. Defaults to false</param>
    ''' <returns>A reply context of type ServerModelListReplyContext(of HireModel)</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByTerm1InvoiceLineIDAsync(ByVal Term1InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        ' A new proxy is made on each call, passing UseMaster through. The reply goes into the
        ' list and is also returned, so the caller can inspect it.
        Dim rv As ServerModelListReplyContext(Of HireModel) = Await (New HireProxy(UseMaster, False)).GetHireModelListByTerm1InvoiceLineIDAsync(Term1InvoiceLineID)
        ' The list is filled before lookups load. With ClearList False (the default), the reply's
        ' items are added after any items already in the list, so loading two terms into one list
        ' gives both sets.
        Await LoadListAsync(rv, ClearList)
        ' Only a list that does not belong to another record loads lookups. For a dependency list
        ' that load is left to the owning record, and LookupsLoaded keeps its earlier value.
        ' Otherwise LookupsLoaded takes this load's result, replacing any earlier value.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Return rv
    End Function
    ''' <summary>
    ''' Gets a list of Hire viewmodels by the Term2InvoiceLineID column
    ''' </summary>
    ''' <param name="Term2InvoiceLineID">The guid to find Term2InvoiceLineID by</param>
    ''' <param name="ClearList">Optional, tells the function to clear the list or not before adding assigning items. Defaults to false</param>
    ''' <returns>A reply context of type ServerModelListReplyContext(of HireModel)</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByTerm2InvoiceLineIDAsync(ByVal Term2InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim rv As ServerModelListReplyContext(Of HireModel) = Await (New HireProxy(UseMaster, False)).GetHireModelListByTerm2InvoiceLineIDAsync(Term2InvoiceLineID)
        Await LoadListAsync(rv, ClearList)
        ' Same lookup rule as the Term1 load.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Return rv
    End Function
    ''' <summary>
    ''' Gets a list of Hire viewmodels by the Term3InvoiceLineID column
    ''' </summary>
    ''' <param name="Term3InvoiceLineID">The guid to find Term3InvoiceLineID by</param>
    ''' <param name="ClearList">Optional, tells the function to clear the list or not before adding assigning items. Defaults to false</param>
    ''' <returns>A reply context of type ServerModelListReplyContext(of HireModel)</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByTerm3InvoiceLineIDAsync(ByVal Term3InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim rv As ServerModelListReplyContext(Of HireModel) = Await (New HireProxy(UseMaster, False)).GetHireModelListByTerm3InvoiceLineIDAsync(Term3InvoiceLineID)
        Await LoadListAsync(rv, ClearList)
        ' Same lookup rule as the Term1 load.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Return rv
    End Function
    ''' <summary>
    ''' Gets a list of Hire viewmodels by the Term4InvoiceLineID column
    ''' </summary>
    ''' <param name="Term4InvoiceLineID">The guid to find Term4InvoiceLineID by</param>
    ''' <param name="ClearList">Optional, tells the function to clear the list or not before adding assigning items. Defaults to false</param>
    ''' <returns>A reply context of type ServerModelListReplyContext(of HireModel)</returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsByTerm4InvoiceLineIDAsync(ByVal Term4InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim rv As ServerModelListReplyContext(Of HireModel) = Await (New HireProxy(UseMaster, False)).GetHireModelListByTerm4InvoiceLineIDAsync(Term4InvoiceLineID)
        Await LoadListAsync(rv, ClearList)
        ' Same lookup rule as the Term1 load.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Return rv
    End Function

#End Region
#End Region

#End Region

End Class
