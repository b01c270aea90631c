' Holds one tuition billing row as plain properties on top of BaseModel, and exposes it through
' ILKRowBaseModel. Code that works through that interface reads the row's identity from
' TuitionBilling and its archived state from Archive.
Imports Tortenix.Core

Public Class LKTuitionBillingModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property TuitionBilling As Guid
    Public Property TuitionApplicant As Guid
    ''' <summary>
    ''' The nullable Guid and Date members here can hold Nothing, while the plain Guid and Date
    ''' members always carry some value.
    ''' </summary>
    Public Property ActivityPlan As Guid?
    Public Property ActivityRate As Guid
    Public Property StartDate As Date
    Public Property EndDate As Date?
    Public Property AcademicYear As Guid
    Public Property Debtor As Guid
    Public Property Cost As Decimal
    Public Property DiscountDsc As String
    Public Property Discount As Decimal
    Public Property Bursary1 As Guid?
    Public Property Bursary1Amt As Decimal
    Public Property Bursary2 As Guid?
    Public Property Bursary2Amt As Decimal
    Public Property Remission As Guid?
    Public Property RemissionAmt As Decimal
    Public Property GoodsValue As Decimal
    Public Property VATRate As Single
    Public Property VATValue As Decimal
    Public Property Package As Guid?
    Public Property PackageDsc As String
    Public Property ActivityPlanDsc As String
    Public Property AcademicYearDsc As String
    Public Property AcademicYearNo As Integer
    Public Property TransNo As Integer
    Public Property TransID As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID has no storage of its own because it returns TuitionBilling. Changing TuitionBilling
    ''' therefore changes ID, and callers using the interface cannot assign ID directly.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TuitionBilling
        End Get
    End Property

End Class
