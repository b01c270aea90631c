' Declares a read-only view of a resource repair over an LKResourceRepairModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKResourceRepairViewModel
    Inherits ILKBaseViewModel

    Property LKResourceRepairModel As LKResourceRepairModel

    ReadOnly Property ResourceID As Guid
    ReadOnly Property RepairerID As Guid?
    ReadOnly Property SentToRepair As DateTime
    ''' <summary>
    ''' Nullable while SentToRepair is required, so an unfinished repair has no return date.
    ''' </summary>
    ReadOnly Property ReturnedFromRepair As DateTime?
    ''' <summary>
    ''' Decimal, so the cost avoids binary floating-point rounding.
    ''' </summary>
    ReadOnly Property CostOfRepair As Decimal
    ReadOnly Property Notes As String

End Interface
