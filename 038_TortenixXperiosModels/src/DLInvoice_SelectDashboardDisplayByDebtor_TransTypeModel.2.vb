' A partial model type derived from BaseModel whose only code is an empty parameterless
' constructor. Its region headings cover transaction identifiers, narrative, remission, subsidy
' and discount amounts with their descriptions, VAT rate and value, cost, goods value, pupil
' names, transaction date and delivery charge. Every region is empty in this declaration. Nothing
' here keeps state or depends on call order.
Imports Tortenix.Xperios.Core

Partial Public Class DLInvoice_SelectDashboardDisplayByDebtor_TransTypeModel
    Inherits BaseModel

    ''' <summary>
    ''' The constructor is empty, so creating an instance runs only BaseModel's construction and
    ''' assigns no fields; any values must be set by whoever builds the object.
    ''' </summary>
    Public Sub New()

    End Sub

#Region " Entity Property: TransID                                                "
#End Region

#Region " Entity Property: TransType                                                "
#End Region

#Region " Entity Property: TransLineID                                                "
#End Region

#Region " Entity Property: Narrative                                                "
#End Region

#Region " Entity Property: RemissionAmt                                                "
#End Region

#Region " Entity Property: SubsidyAmt                                                "
#End Region

#Region " Entity Property: Discount                                                "
#End Region

#Region " Entity Property: DiscountCodeAmt                                                "
#End Region

#Region " Entity Property: SiblingDiscount                                                "
#End Region

#Region " Entity Property: MultiDiscount                                                "
#End Region

#Region " Entity Property: VATRate                                                "
#End Region

#Region " Entity Property: VATValue                                                "
#End Region

#Region " Entity Property: Cost                                                "
#End Region

#Region " Entity Property: GoodsValue                                                "
#End Region

#Region " Entity Property: DiscountDsc                                                "
#End Region

#Region " Entity Property: RemissionDsc                                                "
#End Region

#Region " Entity Property: SubsidyDsc                                                "
#End Region

#Region " Entity Property: VATCodeDsc                                                "
#End Region

#Region " Entity Property: DiscountCodeDsc                                                "
#End Region

#Region " Entity Property: PupilFirstName                                                "
#End Region

#Region " Entity Property: PupilLastName                                                "
#End Region



#Region " Entity Property: TransDate                                                "
#End Region

#Region " Entity Property: DeliveryCharge                                                "
#End Region

End Class
