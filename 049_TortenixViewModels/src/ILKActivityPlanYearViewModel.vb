' Declares the read-only view of one academic year of an activity plan beside a settable model.
' ActivityRate and ConfirmedDate are nullable, so a year may lack either.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKActivityPlanYearViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKActivityPlanYearModel As LKActivityPlanYearModel

  ReadOnly Property ActivityPlan As Guid
  ReadOnly Property AcademicYear As Guid
  ReadOnly Property ActivityRate As Guid?
  ReadOnly Property Frequency As String
  ReadOnly Property Discount As Decimal
  ReadOnly Property OrderNo As String
  ReadOnly Property Status As String
  ReadOnly Property ConfirmedDate As Date?
#End Region
End Interface
