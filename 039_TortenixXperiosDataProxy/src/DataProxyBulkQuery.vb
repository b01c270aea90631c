''' <summary>
''' What the lookups read in bulk are filtered against.
''' </summary>
Public NotInheritable Class DataProxyBulkQuery

    ''' <summary>
    ''' The day lookups are filtered on (terms in effect, DLInvoiceViewModel.FilterLookup): today.
    ''' </summary>
    Public Shared ReadOnly Property LookupToday As Date
        Get
            Return Date.Today
        End Get
    End Property

End Class
