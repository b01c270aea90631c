' Holds a quantity of a resource type and rate for one HireID, collecting its assignments in a
' list created empty with each instance.
Partial Public Class dtoResourceHireLoanRequirement

Public Property HireID As Guid
Public Property ResourceHireLoanRequirement As Guid
Public Property ActivityRateID As Guid?
Public Property Quantity As Integer
Public Property ResourceType As Guid?
Public Property ResourceHireLoanAssignments As New List(Of dtoResourceHireLoanAssignment)

End Class
