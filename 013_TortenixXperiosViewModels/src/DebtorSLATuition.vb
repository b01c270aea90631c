''' <summary>
''' Holds one activity plan's tuition: its identifiers, description, total cost, start and end
''' dates, and its variations.
''' </summary>
Public Class DebtorSLATuition
    Public Property ActivityPlan As Guid
    Public Property ActivityPlanYear As Guid
    Public Property ActivityPlanDsc As String
    Public Property TotalCost As Decimal
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property DebtorSLATuitionVariationList As List(Of DebtorSLATuitionVariation)
End Class
