' Holds one hire billing row: the hire, hirer and academic year it belongs to, its cost, discount,
' bursary and remission amounts, its goods and VAT values and its transaction fields, with its key
' and archive flag exposed through ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKHireBillingModel : Inherits BaseModel : Implements ILKRowBaseModel

    Public Property HireBilling As Guid
    Public Property HireID As Guid
    Public Property AcademicYear As Guid?
    Public Property HirerID As Guid
    Public Property Cost As Decimal
    Public Property DiscountDsc As String
    Public Property Discount As Decimal
    ''' <summary>
    ''' Bursary1, Bursary2 and Remission each pair an optional Guid reference with a separate
    ''' Decimal amount.
    ''' </summary>
    Public Property Bursary1 As Guid?
    Public Property Bursary1Amt As Decimal
    Public Property Bursary2 As Guid?
    Public Property Bursary2Amt As Decimal
    Public Property Remission As Guid?
    Public Property RemissionAmt As Decimal
    Public Property GoodsValue As Decimal
    Public Property VATRate As Single
    Public Property VATValue As Decimal
    Public Property AcademicYearDsc As String
    Public Property AcademicYearNo As Integer
    Public Property TransNo As Integer
    Public Property TransID As Guid

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Returns HireBilling, so the row's ID is its billing key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return HireBilling
        End Get
    End Property
End Class
