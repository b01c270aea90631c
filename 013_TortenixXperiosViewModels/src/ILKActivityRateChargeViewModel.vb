''' <summary>
''' Read-only charge row for one activity rate in one academic year, keyed by the ActivityRate and
''' AcademicYear Guids.
''' </summary>
Public Interface ILKActivityRateChargeViewModel
    Inherits ILKBaseViewModel
    Property LKActivityRateChargeModel() As Models.LKActivityRateChargeModel
    ReadOnly Property ActivityRate As Guid
    ReadOnly Property AcademicYear As Guid
    ReadOnly Property Charge As Decimal
    ReadOnly Property BreakStartCharge As Decimal
    ReadOnly Property DepositCharge As Decimal
    ReadOnly Property DeliveryCharge As Decimal
    ''' <summary>
    ''' Three integer upper limits separate four bands. Band2Charge through Band4Charge follow the
    ''' limits, and Charge carries no band number, so adding a band needs both a new limit and a new
    ''' charge.
    ''' </summary>
    ReadOnly Property Band1UpperLimit As Integer
    ReadOnly Property Band2UpperLimit As Integer
    ReadOnly Property Band3UpperLimit As Integer
    ReadOnly Property Band2Charge As Decimal
    ReadOnly Property Band3Charge As Decimal
    ReadOnly Property Band4Charge As Decimal
End Interface
