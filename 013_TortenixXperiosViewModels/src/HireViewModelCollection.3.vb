' Loads hire records linked to one invoice line for a given term (2 to 5) into this collection's
' VmList. Each lookup method opens a HireProxy, asks the server for matching hire models, and
' wraps each one in an LKHireViewModel inside a new HireViewModel owned by this collection. Every
' item's data load is awaited before the next item starts.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModelCollection

#Region "Lookup Methods"
    ''' <summary>
    ''' Returns the proxy's failure reply unchanged, or an empty ServerReplyContext once every
    ''' returned model has been processed.
    ''' </summary>
    Public Async Function GetLookupByTerm2InvoiceLineIDAsync(Term2InvoiceLineID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the server call, so a failed lookup with ClearList True still
        ' leaves VmList empty.
        If (ClearList) Then VmList.Clear()

        Using sp As New HireProxy(UseMaster, False)
            Dim listreply = Await sp.HireLookupByTerm2InvoiceLineIDAsync(Term2InvoiceLineID)
            If (listreply.Success = False) Then Return listreply.ToServerReplyContext

            For Each itm In listreply.ModelList
                ' When appending, a model whose ID already matches an entry in VmList is skipped.
                ' For example, if VmList holds IDs A and B and the server returns B and C, only C
                ' is processed.
                If ((ClearList = False) AndAlso (VmList.Any(Function(p As IPupilActivityViewModel) p.ID = itm.ID))) Then Continue For

                ' Items are initialised one at a time, in the order the server returned them.
                Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = itm}, False).InitialiseDataloadAsync

            Next
        End Using
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Works like the term 2 lookup but calls the term 3 proxy method.
    ''' </summary>
    Public Async Function GetLookupByTerm3InvoiceLineIDAsync(Term3InvoiceLineID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList) Then VmList.Clear()

        Using sp As New HireProxy(UseMaster, False)
            Dim listreply = Await sp.HireLookupByTerm3InvoiceLineIDAsync(Term3InvoiceLineID)
            If (listreply.Success = False) Then Return listreply.ToServerReplyContext

            For Each itm In listreply.ModelList
                If ((ClearList = False) AndAlso (VmList.Any(Function(p As IPupilActivityViewModel) p.ID = itm.ID))) Then Continue For

                Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = itm}, False).InitialiseDataloadAsync

            Next
        End Using
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Works like the term 2 lookup but calls the term 4 proxy method.
    ''' </summary>
    Public Async Function GetLookupByTerm4InvoiceLineIDAsync(Term4InvoiceLineID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList) Then VmList.Clear()

        Using sp As New HireProxy(UseMaster, False)
            Dim listreply = Await sp.HireLookupByTerm4InvoiceLineIDAsync(Term4InvoiceLineID)
            If (listreply.Success = False) Then Return listreply.ToServerReplyContext

            For Each itm In listreply.ModelList
                If ((ClearList = False) AndAlso (VmList.Any(Function(p As IPupilActivityViewModel) p.ID = itm.ID))) Then Continue For

                Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = itm}, False).InitialiseDataloadAsync

            Next
        End Using
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Works like the term 2 lookup but calls the term 5 proxy method.
    ''' </summary>
    Public Async Function GetLookupByTerm5InvoiceLineIDAsync(Term5InvoiceLineID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList) Then VmList.Clear()

        Using sp As New HireProxy(UseMaster, False)
            Dim listreply = Await sp.HireLookupByTerm5InvoiceLineIDAsync(Term5InvoiceLineID)
            If (listreply.Success = False) Then Return listreply.ToServerReplyContext

            For Each itm In listreply.ModelList
                If ((ClearList = False) AndAlso (VmList.Any(Function(p As IPupilActivityViewModel) p.ID = itm.ID))) Then Continue For

                Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = itm}, False).InitialiseDataloadAsync

            Next
        End Using
        Return New ServerReplyContext()
    End Function
#End Region


End Class
