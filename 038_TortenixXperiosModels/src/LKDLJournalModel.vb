Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKDLJournalModel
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
    ''' <summary>
    ''' Non-nullable, so an instance whose date is never set holds DateTime.MinValue.
    ''' </summary>
    <DataMember()>
    Public Property TransDate As DateTime
    <DataMember()>
    Public Property Debtor As Guid
    ''' <summary>
    ''' Example: 25.00 records a 25.00 debit to the debtor, and -25.00 records a 25.00 credit.
    ''' </summary>
    <DataMember()>
    Public Property TransValue As Decimal '+ve = DEBIT, -VE = CREDIT
    <DataMember()>
    Public Property Narrative As String
    ''' <summary>
    ''' Having the AY ensures that the LINEITEMS appear in the correct period
    ''' </summary>
    <DataMember()>
    Public Property AcademicYear As Guid?
    ''' <summary>
    ''' If set then this journal relates to a specific term
    ''' </summary>
    <DataMember()>
    Public Property AcademicYearTerm As Guid?
    ''' <summary>
    ''' Used in conjunction with tags to for things containing taxpayer details to get the taxpayer from the corresponding invoice
    ''' </summary>
    <DataMember()>
    Public Property InvoiceTransID As Guid

#End Region

#Region "Methods"

#End Region

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Read-only alias of TransID for ILKRowBaseModel. Unlike AcademicYear, InvoiceTransID is
    ''' non-nullable, so it cannot be Nothing.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TransID
        End Get
    End Property
End Class
