' Adds to the partial DLInvoiceLineViewModel an asynchronous GetChargesAsync method that hands its
' work to GetFee.
Imports Tortenix.Xperios.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
#Region "Custom Properties for Labels"
#End Region

#Region "Show/hide logic "



    ' Get baseyear as instance of LKAcademicYearViewModel
    Public Async Function GetChargesAsync(ActivityRate As Object) As Task
        ' Nothing here is awaited, so GetFee finishes before the returned Task completes.
        GetFee()
    End Function

#End Region

#Region "VIEW MODEL INVOKED PRE EDIT AND SAVE INFO"
#End Region

End Class
