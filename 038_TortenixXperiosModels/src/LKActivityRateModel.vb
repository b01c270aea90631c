''' <summary>
''' Model representing a row in the [LKACTIVITYRATE] table.
''' </summary>
Public Class LKActivityRateModel
    Inherits Core.BaseModel
    Implements Core.ILKRowBaseModel

#Region " Properties "

    ''' <summary>
    ''' Gets and sets the value for the ActivityRate property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityRate() As Guid

    ''' <summary>
    ''' Gets and sets the value for the ActivityRateDsc property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityRateDsc() As String

    ''' <summary>
    ''' Gets and sets the value for the ActivityRateType property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityRateType() As String

    ''' <summary>
    ''' Gets and sets the value for the ActivityRateChargeBasis property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityRateChargeBasis() As String

    ''' <summary>
    ''' Gets and sets the value for the ActivityPlanType property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityPlanType() As String

    ''' <summary>
    ''' Gets and sets the value for the Duration property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Duration() As Integer

    ''' <summary>
    ''' Gets and sets the value for the BandTimeEquivType property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property BandTimeEquivType() As Boolean

    ''' <summary>
    ''' Gets and sets the value for the ContactTimeEquiv property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactTimeEquiv() As Single

    ''' <summary>
    ''' Gets and sets the value for the ContactTimeBand1Pupils property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactTimeBand1Pupils() As Integer

    ''' <summary>
    ''' Gets and sets the value for the ContactTimeBand1Duration property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactTimeBand1Duration() As Single

    ''' <summary>
    ''' Gets and sets the value for the ContactTimeBand2Duration property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactTimeBand2Duration() As Single

    ''' <summary>
    ''' Gets and sets the value for the OfferInstallments property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property OfferInstallments() As Boolean

    ''' <summary>
    ''' Gets and sets the value for the FreePeriods property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property FreePeriods() As String

    ''' <summary>
    ''' Gets and sets the value for the OfferTermBreakStart property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property OfferTermBreakStart() As Boolean

    ''' <summary>
    ''' Gets and sets the value for the OfferDelivery property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property OfferDelivery() As Boolean

    ''' <summary>
    ''' Gets and sets the value for the RequestDeposit property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property RequestDeposit() As Boolean

    ''' <summary>
    ''' Gets and sets the value for the DiscountIfPupilInCentreTuition property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property DiscountIfPupilInCentreTuition() As Single

    ''' <summary>
    ''' Gets and sets the value for the DiscountIfPupilInDirectSchoolTuition property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property DiscountIfPupilInDirectSchoolTuition() As Single

    ''' <summary>
    ''' Gets and sets the value for the DiscountIfPupilInIndirectSchoolTuition property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property DiscountIfPupilInIndirectSchoolTuition() As Single

    ''' <summary>
    ''' Gets and sets the value for the DiscountIfPupilInGroup property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property DiscountIfPupilInGroup() As Single

    ''' <summary>
    ''' Gets and sets the value for the BillingMethod property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property BillingMethod() As String

    ''' <summary>
    ''' The account code the rate is billed under, which the rate lookup's filter text may match
    ''' as well as the description; empty until a value is set.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property AccountCode() As String = ""

    ''' <summary>
    ''' Gets and sets the value for the Archive property.
    ''' </summary>
    Public Overloads Property Archive() As Boolean Implements Core.ILKRowBaseModel.Archive

    ''' <summary>
    ''' ILKRowBaseModel Property Stub
    ''' </summary>
    Public Overloads ReadOnly Property ID() As System.Guid Implements Core.ILKRowBaseModel.ID
        Get
            ' ID reads straight from ActivityRate on every call, so the two can never differ, and
            ' changing ActivityRate also changes the identity used through Core.ILKRowBaseModel.
            ' LKActivityRateChargeModel and LKActivityRateLanguageModel also have a Guid field
            ' named ActivityRate, but there it sits beside their own key; here it is the key
            ' itself. ID and Archive are the only properties without a DataMember attribute. The
            ' discount fields are Single while the charges in LKActivityRateChargeModel are
            ' Decimal. Visual Basic arithmetic that mixes the two yields Single, not Decimal.
            Return Me.ActivityRate
        End Get
    End Property

#End Region

End Class
