Imports Tortenix.Galsania.DataProxy

Partial Public Class LKGroupMemberViewModel

    ''' <summary>
    ''' The membership's fee for the given academic year term (all terms when Nothing), from the data
    ''' server's group member calculation over this membership's values; where it has no activity
    ''' rate, its fee stands as the cost. The reply goes back as it came, a failed one included.
    ''' </summary>
    Public Async Function Recalculate(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))
        Dim Member = LKGroupMemberModel
        Dim Params As New GroupMemberCalculateFeeParams With {
            .AcademicYear = Member.AcademicYear.GetValueOrDefault,
            .AcademicYearTerm = AcademicYearTerm,
            .StartDate = Member.StartDate.GetValueOrDefault,
            .FinishDate = Member.FinishDate,
            .Cost = Member.Fee,
            .ActivityRate = Member.ActivityRate,
            .Subsidy = Member.Subsidy,
            .Remission = Member.Remission,
            .DiscountCodeID = Member.DiscountCodeID,
            .Discount = Member.Discount,
            .Bursary1Amt = Member.Bursary1Amt,
            .Bursary2Amt = Member.Bursary2Amt,
            .Debtor = Member.Debtor.GetValueOrDefault,
            .PupilID = Member.PupilID,
            .GroupMemberID = Member.GroupMemberID,
            .VATCode = Member.VATCode,
            .ServiceType = Member.ServiceType,
            .GroupID = Member.GroupID}

        Using Proxy As New CalculationManagerProxy
            Return Await Proxy.GroupMember_CalculateFeeAsync(Params)
        End Using
    End Function

End Class
