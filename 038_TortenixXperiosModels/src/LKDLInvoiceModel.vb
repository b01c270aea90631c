Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKDLInvoiceModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"

    ''' <summary>
    ''' Unique Identifier.
    ''' </summary>
    ''' <remarks>Supplied by the SQL DB on any updates or inserts. Calling objects MUST NOT rely on an ID being present unless it has been passed back from the view</remarks>
    <DataMember()>
    Public Property TransID As Guid
    ''' <summary>
    ''' Number to be used as a key type to identify the record from users.
    ''' </summary>
    <DataMember()>
    Public Property TransNo As Integer
    <DataMember()>
    Public Property TransDate As DateTime
    <DataMember()>
    Public Property Debtor As Guid
    <DataMember()>
    Public Property TransValue As Decimal
    <DataMember()>
    Public Property PaidValue As Decimal
    <DataMember()>
    Public Property [Status] As String
    <DataMember()>
    Public Property OrderNo As String
    <DataMember()>
    Public Property InvoiceHeading As String
    ''' <summary>
    ''' Non-nullable, so every invoice carries a year value even when AcademicYearTerm is also
    ''' set.
    ''' </summary>
    <DataMember()>
    Public Property AcademicYear As Guid
    ''' <summary>
    ''' If set then this invoice relates to a specific term
    ''' </summary>
    <DataMember()>
    Public Property AcademicYearTerm As Guid?
    ''' <summary>
    ''' If left unset, a new instance defaults to 0, which is a standard invoice. Byte cannot
    ''' hold values outside 0-255.
    ''' </summary>
    <DataMember()>
    Public Property InvoiceType As Byte '0 = Standard invoice, 1 = Topup invoice, 2 = undocumented credit to be refunded (academy), 3 = undocumented credit to be used. 4 = Credit Note, 5 = System CN
    <DataMember()>
    Public Property PaymentSchedule As Guid?
    <DataMember()>
    Public Property CreatedBy As Guid
    <DataMember()>
    Public Property Tags As String
    <DataMember()>
    Public Property ExportedDate As DateTime?
    ''' <summary>
    ''' Unlike every other property here, this one has no DataMember attribute.
    ''' </summary>
    Public Property ScheduledAmount As Decimal

#End Region


#Region "Methods"


#End Region

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Read-only alias of TransID for ILKRowBaseModel. It changes only when TransID is
    ''' assigned.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TransID
        End Get
    End Property

End Class
