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
    Public Sub GetStartYear(StartDate As DateTime)
        ' Both bounds are inclusive, so a date equal to one year's EndDate and the next year's
        ' StartDate picks whichever comes first in AcademicYearLK. No match sets
        ' LKAcademicYearViewModel to Nothing, and GetFee then leaves Cost unchanged.
        LKAcademicYearViewModel = AcademicYearLK.Where(Function(x) StartDate >= x.StartDate AndAlso StartDate <= x.EndDate).FirstOrDefault
    End Sub
    Public Async Function GetChargesAsync(ActivityRate As Object) As Task
        ' GetFee runs before the task is returned, so the task is already complete when the caller
        ' awaits it.
        GetFee()
    End Function

#End Region

#Region "VIEW MODEL INVOKED PRE EDIT AND SAVE INFO"
#End Region

End Class
