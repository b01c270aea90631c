Imports Tortenix.Galsania.DataProxy

Partial Public Class PupilActivityViewModelCollection

    ''' <summary>
    ''' A study member's fee from the data server's study member calculation: the member's items
    ''' (loaded when not held) give the cost, the study its academic year, and the member its own
    ''' start date, remission, discounts, bursaries, debtor, pupil and VAT code (the study's VAT code
    ''' where the member has none). A calculated fee is put on the member (CalculationOutput); the
    ''' reply goes back as it came. The study member's params carry no term, so AcademicYearTerm goes
    ''' no further.
    ''' </summary>
    Public Async Function CalculateValue_ItemsAsync(StudyMemberViewModel As StudyMemberViewModel, Study As LKStudyViewModel, AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))
        Dim Items = Await StudyMemberViewModel.GetStudyMemberItemViewModelsAsync()
        If Not Items.Success Then Return New ServerObjectReplyContext(Of CalculationOutput)(Items)

        Dim Member = StudyMemberViewModel
        Dim Params As New StudyMemberCalculateFeeParams With {
            .AcademicYear = If(Study?.AcademicYear, Guid.Empty),
            .StartDate = Member.StartDate.GetValueOrDefault,
            .Cost = Member.StudyMemberItemViewModelCollection.VmList.Sum(Function(Item) Item.Cost),
            .Remission = Member.Remission,
            .DiscountCodeID = Member.DiscountCodeID,
            .Discount = Member.Discount,
            .Bursary1Amt = Member.Bursary1Amt,
            .Bursary2Amt = Member.Bursary2Amt,
            .Debtor = Member.Debtor.GetValueOrDefault,
            .PupilID = Member.PupilID,
            .VATCode = If(Member.VATCode, If(Study?.VATCode, Guid.Empty)),
            .StudyMember = Member.StudyMember}

        Using Proxy As New CalculationManagerProxy
            Dim Reply = Await Proxy.StudyMember_CalculateFeeAsync(Params)
            If Reply.Success Then Member.CalculationOutput = Reply.ReplyObject
            Return Reply
        End Using
    End Function

End Class
