Option Explicit On : Option Strict On : Option Infer On

''' <summary>
''' Methods and properties for the tblDLInvoiceLine table.
''' </summary>
''' <remarks>This class represents a row of data, and can be added to a DataObservableCollection.</remarks>
Partial Public Class tblDLInvoiceLineViewModel
#Region "Form Action Defaults (DONT PUT THINGS BEYOND THIS SECTION)"
    'If you want to view actions/properties below this section, you can use "#Region "Form Action Defaults", next middle mouse button click on close region.
#End Region 'Form Action Defaults
End Class
