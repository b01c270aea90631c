' Holds one audition row as a flat data object: key, descriptions, dates, age range, cost, ledger
' and VAT links, linked forms and evidence settings, each tagged as a data member. It inherits
' BaseModel and meets ILKRowBaseModel through Archive, which has no DataMember tag, and a
' read-only ID that returns the Audition key. Code written against that interface can therefore
' handle auditions without knowing their type. No property checks its value, so a StartDate later
' than EndDate is stored as given.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKAuditionModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property Audition As Guid
    <DataMember()>
    Public Property AuditionDsc As String
    <DataMember()>
    Public Property AuditionCode As String
    <DataMember()>
    Public Property ServiceType As Guid
    <DataMember()>
    Public Property StartDate As Date
    <DataMember()>
    Public Property EndDate As Date
    <DataMember()>
    Public Property AcademicYear As Guid
    <DataMember()>
    Public Property FullDsc As String
    <DataMember()>
    Public Property Audience As String

    ''' <summary>
    ''' ActivitySection, ActivityLevel and the other Guid? links below may be Nothing, while the
    ''' plain Guid fields above default to Guid.Empty when unset.
    ''' </summary>
    <DataMember()>
    Public Property ActivitySection As Guid?
    <DataMember()>
    Public Property ActivityLevel As Guid?
    <DataMember()>
    Public Property MinimumRequirements As String
    <DataMember()>
    Public Property Instructions As String
    ''' <summary>
    ''' Byte limits AgeFrom and AgeTo to whole values from 0 to 255.
    ''' </summary>
    <DataMember()>
    Public Property AgeFrom As Byte
    <DataMember()>
    Public Property AgeTo As Byte
    <DataMember()>
    Public Property Cost As Decimal
    <DataMember()>
    Public Property LedgerCode As Guid
    <DataMember()>
    Public Property AuditionStatus As String
    <DataMember()>
    Public Property VATCode As Guid
    <DataMember()>
    Public Property AdditionalInformationForm As Guid?
    <DataMember()>
    Public Property EvidenceRequired As Integer
    <DataMember()>
    Public Property EvidenceDsc As String
    <DataMember()>
    Public Property RequestExperience As Boolean
    <DataMember()>
    Public Property RequestReason As Boolean
    <DataMember()>
    Public Property OpenDate As Date
    <DataMember()>
    Public Property CloseDate As Date
    <DataMember()>
    Public Property CourseStartDate As Date?
    <DataMember()>
    Public Property AuditionResultForm As Guid?
    <DataMember()>
    Public Property ImageExists As Boolean
    <DataMember()>
    Public Property Tags As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Audition
        End Get
    End Property
End Class
