' Holds one discount code row as plain properties and exposes it through ILKRowBaseModel. The
' interface's ID is taken from DiscountCodeID, and its Archive is an ordinary flag.
Imports Tortenix.Core

Public Class LKDiscountCodeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property DiscountCodeID As Guid
    Public Property DiscountCode As String
    Public Property DiscountCodeDsc As String
    Public Property DiscountCodeType As String
    Public Property DiscountCodeValue As Decimal
    Public Property NoOfUses As Integer
    Public Property NoUsed As Integer
    Public Property Email As String
    ''' <summary>
    ''' These Guid? members may be Nothing, unlike the Integer and Decimal members above, which
    ''' default to zero when unset.
    ''' </summary>
    Public Property ServiceType As Guid?
    Public Property ActivitySection As Guid?
    Public Property ActivityLevel As Guid?
    Public Property Audition As Guid?
    Public Property ExamSession As Guid?
    Public Property EventID As Guid?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return DiscountCodeID
        End Get
    End Property
End Class
