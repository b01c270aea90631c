''' <summary>
''' An invoice run, as the finance export reads it: the filter the run was built with is the sync
''' batch's type (the ReqType the export writers get).
''' </summary>
Public Class InvoiceRunModel

    ''' <summary>
    ''' The run's filter, on the sync batch type values of frmExternalSync's type list: a run by
    ''' school is the school invoices batch (6).
    ''' </summary>
    Public Enum enumInvoiceFilter
        BySchoolId = 6
    End Enum

End Class
