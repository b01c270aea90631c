Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public MustInherit Class PupilActivityViewModel

#Region " Properties "

    ''' <summary>
    ''' The activity's service type lookup; each activity type reads it from its own service type
    ''' foreign key.
    ''' </summary>
    Protected Friend MustOverride ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel Implements IPupilActivityViewModel.LKServiceTypeViewModel

    ''' <summary>
    ''' The service type's category; with no service type lookup this is the enum's zero value.
    ''' </summary>
    Protected Friend Overridable ReadOnly Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum Implements IPupilActivityViewModel.ServiceTypeCategory
        Get
            If LKServiceTypeViewModel IsNot Nothing Then
                Return CType(LKServiceTypeViewModel.ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The activity's service type by name (its description); Nothing with no service type lookup.
    ''' </summary>
    Public ReadOnly Property ServiceName As String
        Get
            Return LKServiceTypeViewModel?.ServiceTypeDsc
        End Get
    End Property

    Public Overridable ReadOnly Property DiscountCodeAmt_Label As String
    Public Overridable ReadOnly Property DiscountCodeAmt_ToolTip As String
    Public Overridable ReadOnly Property DiscountCodeAmt_Visible As Boolean

    Public Overridable ReadOnly Property GoodsValue_ToolTip As String

    Public Overridable Property MultiDiscountType As String
    Public Overridable ReadOnly Property MultiDiscountType_Label As String
    Public Overridable ReadOnly Property MultiDiscountType_ToolTip As String
    Public Overridable ReadOnly Property MultiDiscountType_Visible As Boolean

    Public Overridable Property MultiDiscountValue As Single
    Public Overridable ReadOnly Property MultiDiscountValue_Label As String
    Public Overridable ReadOnly Property MultiDiscountValue_ToolTip As String
    Public Overridable ReadOnly Property MultiDiscountValue_Visible As Boolean

    Public Overridable ReadOnly Property RemissionAmt_Label As String
    Public Overridable ReadOnly Property RemissionAmt_ToolTip As String
    Public Overridable ReadOnly Property RemissionAmt_Visible As Boolean

    Public Overridable Property SiblingDiscountType As String
    Public Overridable ReadOnly Property SiblingDiscountType_Label As String
    Public Overridable ReadOnly Property SiblingDiscountType_ToolTip As String
    Public Overridable ReadOnly Property SiblingDiscountType_Visible As Boolean

    Public Overridable Property SiblingDiscountValue As Single
    Public Overridable ReadOnly Property SiblingDiscountValue_Label As String
    Public Overridable ReadOnly Property SiblingDiscountValue_ToolTip As String
    Public Overridable ReadOnly Property SiblingDiscountValue_Visible As Boolean

    Public Overridable Property StartDate As Date? Implements IPupilActivityViewModel.StartDate

    Public Overridable ReadOnly Property SubsidyAmt_Label As String
    Public Overridable ReadOnly Property SubsidyAmt_ToolTip As String
    Public Overridable ReadOnly Property SubsidyAmt_Visible As Boolean

    Public Overridable Property VATRate As Single
    Public Overridable ReadOnly Property VATRate_Label As String
    Public Overridable ReadOnly Property VATRate_ToolTip As String
    Public Overridable ReadOnly Property VATRate_Visible As Boolean

    Public Overridable ReadOnly Property VATValue_Label As String
    Public Overridable ReadOnly Property VATValue_ToolTip As String
    Public Overridable ReadOnly Property VATValue_Visible As Boolean

#End Region

#Region " Functions "

    ''' <summary>
    ''' Works out the activity's fees for the given academic year term (all terms when Nothing). A
    ''' pupil activity is a tuition application unless its kind says otherwise: its values go to the
    ''' data server's tuition applicant calculation, where it has no activity rate its fee stands as
    ''' the cost, and a calculated fee is put on the activity (CalculationOutput). The reply goes
    ''' back as it came, a failed one included.
    ''' </summary>
    Protected Friend Overridable Async Function CalculateValuesAsync(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput)) Implements IPupilActivityViewModel.CalculateValuesAsync
        Dim Model = TryCast(ItemModelBase, PupilActivityModel)
        Dim Params As New TuitionApplicantCalculateFeeParams With {
            .AcademicYear = AcademicYear.GetValueOrDefault,
            .AcademicYearTerm = AcademicYearTerm,
            .StartDate = StartDate.GetValueOrDefault,
            .FinishDate = FinishDate,
            .ServiceType = ServiceType,
            .Cost = Fee,
            .ActivityRate = ActivityRate,
            .Subsidy = Subsidy,
            .Remission = Remission,
            .DiscountCodeID = DiscountCodeID,
            .Discount = Discount,
            .Bursary1Amt = Bursary1Amt,
            .Bursary2Amt = Bursary2Amt,
            .Debtor = Debtor.GetValueOrDefault,
            .PupilID = PupilID,
            .VATCode = VATCode.GetValueOrDefault,
            .ActivityPlan = Model?.ActivityPlan,
            .VenueID = Model?.VenueID,
            .ProspectusItem = TryCast(Model, TuitionApplicantModel)?.ProspectusItem,
            .TuitionApplicant = ActivityID}

        Using Proxy As New Global.Tortenix.Galsania.DataProxy.CalculationManagerProxy
            Dim Reply = Await Proxy.TuitionApplicant_CalculateFeeAsync(Params)
            If Reply.Success Then CalculationOutput = Reply.ReplyObject
            Return Reply
        End Using
    End Function

#End Region

End Class
