''' <summary>
''' Lookup row for an activity rate: its type and charging strings, duration, contact-time figures,
''' offer flags and discount values. All are read-only beside the settable model.
''' </summary>
Public Interface ILKActivityRateViewModel
    Inherits ILKBaseViewModel
    Property LKActivityRateModel() As Models.LKActivityRateModel
    ReadOnly Property ActivityRateDsc As String
    ReadOnly Property ActivityRateType As String
    ReadOnly Property ActivityRateChargeBasis As String
    ReadOnly Property ActivityPlanType As String
    ReadOnly Property Duration As Integer
    ''' <summary>
    ''' BandTimeEquivType is a flag next to one ContactTimeEquiv and two band durations. Which of
    ''' these figures applies is not decided by this contract.
    ''' </summary>
    ReadOnly Property BandTimeEquivType As Boolean
    ReadOnly Property ContactTimeEquiv As Single
    ReadOnly Property ContactTimeBand1Pupils As Integer
    ReadOnly Property ContactTimeBand1Duration As Single
    ReadOnly Property ContactTimeBand2Duration As Single
    ReadOnly Property OfferInstallments As Boolean
    ReadOnly Property FreePeriods As String
    ReadOnly Property OfferTermBreakStart As Boolean
    ReadOnly Property OfferDelivery As Boolean
    ReadOnly Property RequestDeposit As Boolean
    ''' <summary>
    ''' Four Single discounts, one for each tuition situation. The type does not fix whether they
    ''' hold fractions or percentages.
    ''' </summary>
    ReadOnly Property DiscountIfPupilInCentreTuition As Single
    ReadOnly Property DiscountIfPupilInDirectSchoolTuition As Single
    ReadOnly Property DiscountIfPupilInIndirectSchoolTuition As Single
    ReadOnly Property DiscountIfPupilInGroup As Single
    ReadOnly Property BillingMethod As String
End Interface
