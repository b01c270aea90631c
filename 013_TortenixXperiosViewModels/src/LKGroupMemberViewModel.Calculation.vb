Imports Tortenix.Galsania.DataProxy

Partial Public Class LKGroupMemberViewModel

    ''' <summary>
    ''' The membership's fee for the given academic year term (all terms when Nothing), from the data
    ''' server's group member calculation over this membership's values: those of the card's record
    ''' where a card that reads this row has one (as it is edited), else this list row's; where it
    ''' has no activity rate, its fee stands as the cost. The reply goes back as it came, a failed one
    ''' included.
    ''' </summary>
    Public Async Function Recalculate(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))
        Dim Record = GroupMemberViewModel?.ItemModel
        Dim Member = LKGroupMemberModel
        Dim Params As GroupMemberCalculateFeeParams
        If Record IsNot Nothing Then
            Params = New GroupMemberCalculateFeeParams With {
                .AcademicYear = Record.AcademicYear.GetValueOrDefault,
                .AcademicYearTerm = AcademicYearTerm,
                .StartDate = Record.StartDate.GetValueOrDefault,
                .FinishDate = Record.FinishDate,
                .Cost = Record.Fee,
                .ActivityRate = Record.ActivityRate,
                .Subsidy = Record.Subsidy,
                .Remission = Record.Remission,
                .DiscountCodeID = Record.DiscountCodeID,
                .Discount = Record.Discount,
                .Bursary1Amt = Record.Bursary1Amt,
                .Bursary2Amt = Record.Bursary2Amt,
                .Debtor = Record.Debtor.GetValueOrDefault,
                .PupilID = Record.PupilID,
                .GroupMemberID = Record.GroupMemberID,
                .VATCode = Record.VATCode.GetValueOrDefault,
                .ServiceType = Record.ServiceType.GetValueOrDefault,
                .GroupID = Record.GroupID}
        Else
            Params = New GroupMemberCalculateFeeParams With {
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
        End If

        Using Proxy As New CalculationManagerProxy
            Return Await Proxy.GroupMember_CalculateFeeAsync(Params)
        End Using
    End Function

End Class
