Imports System.Runtime.CompilerServices

''' <summary>
''' Runs an action on each item of a query, as List(Of T).ForEach does on a list (the ledger's
''' PrepareInvoice command renames its prepared invoices' keys so).
''' </summary>
Public Module EnumerableExtensions

    <Extension>
    Public Sub ForEach(Of T)(Items As IEnumerable(Of T), Action As Action(Of T))
        For Each Item In Items.ToList
            Action(Item)
        Next
    End Sub

End Module
