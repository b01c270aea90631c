Imports Tortenix.Galsania.DataProxy

''' <summary>
''' What a hire does by its service type (ServiceTypeCategory decides how a hire is calculated after
''' create): its fee comes from the data server's hire calculation, which takes the hire's own
''' values, and after a save the fee is worked out again for the saved hire.
''' </summary>
Public Class HireServiceTypeCustomBehaviour

    Private ReadOnly HireViewModel As HireViewModel

    Public Sub New(HireViewModel As HireViewModel)
        Me.HireViewModel = HireViewModel
    End Sub

    ''' <summary>
    ''' The hire's values go to CalculationManager/Hire_CalculateFee; a calculated fee is put on the
    ''' hire (CalculationOutput) and the reply goes back as it came, a failed one included. Where the
    ''' hire has no activity rate, the fee it holds stands as its cost.
    ''' </summary>
    Public Async Function CalculateValuesAsync(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))
        Dim Hire = HireViewModel
        Dim Params As New HireCalculateFeeParams With {
            .AcademicYear = Hire.AcademicYear.GetValueOrDefault,
            .AcademicYearTerm = AcademicYearTerm,
            .StartDate = Hire.StartDate.GetValueOrDefault,
            .FinishDate = Hire.FinishDate,
            .Cost = Hire.Fee,
            .ActivityRate = Hire.ActivityRate,
            .Subsidy = Hire.Subsidy,
            .Remission = Hire.Remission,
            .DiscountCodeID = Hire.DiscountCodeID,
            .Discount = Hire.Discount,
            .Bursary1Amt = Hire.Bursary1Amt,
            .Bursary2Amt = Hire.Bursary2Amt,
            .Debtor = Hire.Debtor.GetValueOrDefault,
            .PupilID = Hire.PupilID,
            .HireID = Hire.HireID,
            .VATCode = Hire.VATCode.GetValueOrDefault,
            .ServiceType = Hire.ServiceType,
            .Quantity = Hire.Quantity,
            .DeliveryRequired = Hire.DeliveryRequired,
            .DepositRequired = Hire.DepositRequired,
            .ResourceGroup = Hire.ResourceGroup}

        Using Proxy As New CalculationManagerProxy
            Dim Reply = Await Proxy.Hire_CalculateFeeAsync(Params)
            If Reply.Success Then Hire.CalculationOutput = Reply.ReplyObject
            Return Reply
        End Using
    End Function

    ''' <summary>
    ''' The saved hire is calculated again with its calculation term, so it shows the fee of the
    ''' hire, rate and remission as they now stand.
    ''' </summary>
    Public Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Return Await CalculateValuesAsync(HireViewModel.CalculationAcademicYearTerm)
    End Function

End Class
