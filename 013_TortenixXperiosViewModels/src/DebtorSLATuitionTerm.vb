''' <summary>
''' Groups tuition entries under one academic-year term with its year, financial-year and term
''' numbers, description and total cost.
''' </summary>
Public Class DebtorSLATuitionTerm
    Public Property AcademicYearTerm As Guid?
    Public Property AcademicYearNo As Integer
    Public Property FinancialYearNo As Integer
    Public Property TermNo As Integer
    Public Property AcademicYearTermDsc As String
    Public Property TotalCost As Decimal
    Public Property DebtorSLATuitionList As List(Of DebtorSLATuition)
End Class
