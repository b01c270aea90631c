Partial Public Class ActivityPlanViewModel

    ''' <summary>
    ''' The plan's kind as an SLA gathers it, from its service type's category: a resource hire, a
    ''' purchase or tuition; "" for any other.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType As String
        Get
            Dim Category = CType(ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)
            If ServiceTypeModel.IsResourceHireServiceType(Category) Then Return ActivityPlanModel.ActivityPlanTypeEnum.Hire
            If ServiceTypeModel.IsPurchaseServiceType(Category) Then Return ActivityPlanModel.ActivityPlanTypeEnum.PurchaseAgreement
            If ServiceTypeModel.IsTuitionServiceType(Category) Then Return ActivityPlanModel.ActivityPlanTypeEnum.Tuition
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The number of the academic year the plan is looked at in: the one its collection shows
    ''' (GetFilteredList keeps the plans running in it), or with none chosen the year its StartDate
    ''' falls in; and that year's ID.
    ''' </summary>
    Public ReadOnly Property FinancialYear As Integer
        Get
            Return If(ParentCollection.AcademicYearNo <> 0, ParentCollection.AcademicYearNo, XperiosViewModel.GetAcademicYearNo(StartDate))
        End Get
    End Property

    Public ReadOnly Property AcademicYear As Guid
        Get
            Dim Year = ParentCollection.AcademicYearLK?.FirstOrDefault(Function(x) x.AcademicYearNo = FinancialYear)
            Return If(Year Is Nothing, Guid.Empty, Year.ID)
        End Get
    End Property

    ''' <summary>
    ''' The term the plan is looked at for, set by the SLA's loaders to the term of the SLA's year.
    ''' </summary>
    Public Property OverRideAYTermID As Guid?

    Private m_ActivityPlanDetailViewModel As ActivityPlanDetailViewModel
    Public ReadOnly Property ActivityPlanDetailViewModel As ActivityPlanDetailViewModel
        Get
            If m_ActivityPlanDetailViewModel Is Nothing Then m_ActivityPlanDetailViewModel = New ActivityPlanDetailViewModel(Me)
            Return m_ActivityPlanDetailViewModel
        End Get
    End Property

End Class
