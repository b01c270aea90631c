''' <summary>
''' Hold the hire lines of a debtor's SLA grouped two ways: by academic year term, with the term's
''' total cost, and by hire, with resource group, quantity and total cost. Each group keeps its hire
''' view models in a list.
''' </summary>
Public Class DebtorSLAHireTerm

    Public Property AcademicYearTerm As Guid?
    Public Property AcademicYearNo As Integer
    Public Property FinancialYearNo As Integer
    Public Property TermNo As Integer
    Public Property AcademicYearTermDsc As String
    Public Property TotalCost As Decimal
    Public Property Debtor_SelectSLAHireViewModelList As List(Of Debtor_SelectSLAHireViewModel)

End Class

Public Class DebtorSLAHireYear

    Public Property HireID As Guid
    Public Property ResourceGroup As Guid
    Public Property ResourceGroupDsc As String
    Public Property Quantity As Integer
    Public Property TotalCost As Decimal
    Public Property DebtorSLAHireTermList As List(Of Debtor_SelectSLAHireViewModel)

End Class
