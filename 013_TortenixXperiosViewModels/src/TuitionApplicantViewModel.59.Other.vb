' Lines of another version moved out of TuitionApplicantViewModel.59.vb (out of the build, see the vbproj)
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

    Public Async Function CalculateTuitionFeeAsync() As Task(Of ServerReplyContext)

        Dim retSRC As New ServerReplyContext

        If Not ActivityRate.HasValue Then
            Return retSRC
        End If

        ' Wait for any calculation in progress
        Do While IsCalculating
            Await Task.Delay(500)
        Loop

        IsCalculating = True

        If HireViewModel IsNot Nothing Then
            ' With an empty date the inequality is not True, so the HasValue test lets an
            ' empty hire date take the tuition start date.
            If HireViewModel.StartDate <> StartDate Or Not HireViewModel.StartDate.HasValue Then
                HireViewModel.StartDate = StartDate
            End If
        End If

        Using pProxy As New TuitionApplicantProxy
            ' The linked hire is priced only when it has a rate and CalculateAnyAssociatedHire
            ' is set; otherwise Nothing is sent for the hire.
            Dim pSRC As ServerObjectReplyContext(Of CalculationInfoModel) = If(HireViewModel IsNot Nothing AndAlso HireViewModel.ActivityRate.HasValue AndAlso CalculateAnyAssociatedHire,
                Await pProxy.CalculateTuitionFeeAsync(ItemModel, HireViewModel.ItemModel, CInt(XperiosViewModel.CurrentCustomer.PaymentProvider.ToString()), CalculationAcademicYearTerm, True),
                Await pProxy.CalculateTuitionFeeAsync(ItemModel, Nothing, XperiosViewModel.CurrentCustomer.PaymentProvider, CalculationAcademicYearTerm, True))

            If Not pSRC.Success Then
                IsCalculating = False
                Return pSRC.ToServerReplyContext()
            End If

            CalculationInfoModel = pSRC.ReplyObject
            ' For example, Narrative "Piano" with CalcDescription "Term 1" gives "Piano - Term
            ' 1".
            InvoiceNarrative = Narrative & " - " & CalculationInfoModel.CalcDescription
            If HireViewModel IsNot Nothing Then
                HireViewModel.InvoiceNarrative = HireViewModel.Narrative & " - " & CalculationInfoModel.LinkedHireCalcDesc
            End If
        End Using

        ' Only reached on success, so a failed calculation leaves Modified and the displayed
        ' totals unchanged.
        Modified = True
        RefreshFinancialDisplay()
        HireViewModel?.RefreshFinancialDisplay()
        ' The combined totals draw on both tuition and hire, so they are raised after both
        ' displays refresh.
        RaisePropertyChanged("CombinedNettValue_Formatted")
        RaisePropertyChanged("CombinedVATValue_Formatted")
        RaisePropertyChanged("CombinedGrossFee_Formatted")
        RefreshToolBar(False)
        IsCalculating = False

        Return retSRC
    End Function

    ''' <summary>
    ''' Shadows rather than Overrides, so a call made through a base-class reference runs the
    ''' base version, not this one.
    ''' </summary>
    Public Shadows Async Function LoadLookupsAsync() As Task
        Await HireViewModelCollection.LoadLookupsAsync()
        Await HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.AcademicYear)
        Await HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.AcademicYearTerm)
        Await HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ActivityRate)
        Await HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ServiceType)
        Await HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ResourceGroup)
        Await HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Remission)
        Await HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Subsidy)
        Await HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Bursary)

        ' Set after the hire lookups have loaded, so the hire list is linked to this
        ' collection's parent only once its lists are filled.
        HireViewModelCollection.ParentPupilActivityViewModelCollection = ParentCollection

        RaisePropertyChanged("HireViewModel")
    End Function

End Class
