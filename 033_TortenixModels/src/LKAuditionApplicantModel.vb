' Holds one audition applicant row as plain settable properties: Guid links to the audition,
' pupil, debtor and booker, fee with discount and bursary amounts, VAT figures, transaction and
' paid values, and leave and change request details. There is no logic and no validation, so
' callers must keep related amounts consistent. ILKRowBaseModel is satisfied by passing Archive
' straight through and by exposing AuditionApplicant as ID.
Imports Tortenix.Core

Public Class LKAuditionApplicantModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property AuditionApplicant As Guid
    Public Property Audition As Guid
    Public Property PupilID As Guid
    Public Property Debtor As Guid
    Public Property Booker As Guid
    ''' <summary>
    ''' The Guid? properties can hold Nothing, so readers must check HasValue before use; the plain
    ''' Guid properties cannot.
    ''' </summary>
    Public Property InvoiceTransID As Guid?
    Public Property Status As String
    Public Property ApplicationDateTime As DateTime
    Public Property ApplicationRef As String
    Public Property Fee As Decimal
    Public Property DiscountCodeID As Guid?
    Public Property DiscountCodeAmt As Decimal
    Public Property Bursary1 As Guid?
    Public Property Bursary2 As Guid?
    Public Property Bursary1Amt As Decimal
    Public Property Bursary2Amt As Decimal
    Public Property VATCode As Guid
    ''' <summary>
    ''' VATRate is a Single while every money amount is a Decimal, so arithmetic that mixes them
    ''' needs an explicit conversion.
    ''' </summary>
    Public Property VATRate As Single
    Public Property GoodsValue As Decimal
    Public Property VATValue As Decimal
    Public Property InterestSource As Guid?
    Public Property AdditionalInformationForm As Guid?
    Public Property LeaveRequestDate As DateTime?
    Public Property LeaveRequestInfo As String
    Public Property LeaveReason As Guid?
    Public Property LeaveReasonInfo As String
    Public Property FinishDate As DateTime?
    Public Property ChangeRequestDate As DateTime?
    Public Property ChangeRequestInfo As String
    Public Property Reason As String
    Public Property Experience As String
    Public Property AuditionDsc As String
    Public Property ServiceType As Guid
    Public Property FirstName As String
    Public Property LastName As String
    Public Property BlockAllCommunication As Boolean
    Public Property TransValue As Decimal
    Public Property PaidValue As Decimal
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID has no storage of its own: it returns AuditionApplicant, so setting that property changes
    ''' the row's identity.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionApplicant
        End Get
    End Property

End Class
