' A teacher row's figures after the plan year's costs are recalculated (ActivityPlanYearViewModel.RecalculateCostAsync),
' and the pay claim a new activity's sessions give the row's teacher (DiariseNewActivityAsync).
Partial Public Class DiaryTeacherViewModel

    ''' <summary>
    ''' Tells the edit panel to read the row's payment figures again.
    ''' </summary>
    Public Sub CalculateStats()
        RaisePropertyChanged(NameOf(AdhocPayment_Formatted))
        RaisePropertyChanged(NameOf(TravelDistance_Formatted))
        RaisePropertyChanged(NameOf(TravelAllowance_Formatted))
        RaisePropertyChanged(NameOf(BreakAllowance_Formatted))
    End Sub

    ''' <summary>
    ''' What each of the teacher's sessions carries for their pay (DiaryManager.Diarise).
    ''' </summary>
    Public Property PayClaim As TeacherInfo

    ''' <summary>
    ''' Sets PayClaim from the row's details: the teacher's name, payment type, contract, ad hoc
    ''' rate and allowances; Overwrite False keeps one already set.
    ''' </summary>
    Public Sub DefaultPayClaimArrayFromDetails(Overwrite As Boolean)
        If PayClaim IsNot Nothing AndAlso Not Overwrite Then Return
        PayClaim = New TeacherInfo With {.DisplayName = m_LKTeacherViewModel?.DisplayName, .PaymentType = PaymentType, .TeacherContract = m_LKTeacherContractViewModel?.ID,
                                         .AdhocPayment = AdhocPayment, .BreakAllowance = BreakAllowance, .TravelAllowance = TravelAllowance, .TravelDistance = TravelDistance}
    End Sub

End Class
