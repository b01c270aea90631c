' View-model contract over a settable LKStudyMemberItemModel, exposing cost, discount and two
' bursary slots. Each bursary amount is a non-nullable Decimal, so it holds a value even when the
' matching bursary Guid is Nothing.
Imports Tortenix.Xperios.Models
Public Interface ILKStudyMemberItemViewModel
    Inherits ILKBaseViewModel


    Property LKStudyMemberItemModel As LKStudyMemberItemModel

    ReadOnly Property StudyMember As Guid
    ReadOnly Property StudyItem As Guid
    ReadOnly Property Narrative As String
    ReadOnly Property Cost As Decimal
    ReadOnly Property Bursary1 As Guid?
    ReadOnly Property Bursary2 As Guid?
    ReadOnly Property Bursary1Amt As Decimal
    ReadOnly Property Bursary2Amt As Decimal
    ReadOnly Property ActivityPlan As Guid?
    ReadOnly Property Remission As Guid?
    ReadOnly Property Subsidy As Guid?
    ReadOnly Property DiscountDsc As String
    ReadOnly Property Discount As Decimal

End Interface
