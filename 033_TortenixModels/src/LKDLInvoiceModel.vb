' Holds one invoice's values as a BaseModel and satisfies ILKRowBaseModel by answering ID from
' TransID, while Archive is an ordinary settable flag.
Imports Tortenix.Core

Public Class LKDLInvoiceModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property TransID As Guid
    Public Property TransNo As Integer
    Public Property TransDate As Date
    Public Property Debtor As Guid
    Public Property TransValue As Decimal
    Public Property PaidValue As Decimal
    Public Property Status As String
    Public Property OrderNo As String
    Public Property InvoiceHeading As String
    ''' <summary>
    ''' Nullable, so an invoice may carry no academic year or invoice type.
    ''' </summary>
    Public Property AcademicYear As Guid?
    Public Property InvoiceType As Byte?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Has no setter: reading ID returns TransID, so changing TransID changes ID too.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TransID
        End Get
    End Property
End Class
