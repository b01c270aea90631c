' Carries one study record as serializable properties and exposes the Study Guid as its
' ILKRowBaseModel ID, with no validation or behaviour of its own.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKStudyModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Constructors"

#End Region

    <DataMember()> Public Property Study As Guid
    <DataMember()> Public Property StudyDsc As String
    <DataMember()> Public Property StudyCode As String
    <DataMember()> Public Property ServiceType As Guid
    ''' <summary>
    ''' These dates are not nullable, so a record whose date is never assigned holds the default
    ''' Date value rather than Nothing.
    ''' </summary>
    <DataMember()> Public Property StartDate As Date
    <DataMember()> Public Property EndDate As Date
    <DataMember()> Public Property AcademicYear As Guid
    <DataMember()> Public Property Instructions As String
    <DataMember()> Public Property StudyStatus As String
    <DataMember()> Public Property VATCode As Guid
    <DataMember()> Public Property PaymentDueBy As Date
    <DataMember()> Public Property OfferInstallments As Boolean
    <DataMember()> Public Property Tags As String

#Region "ILKRowBaseModel Implementation"
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Study
        End Get
    End Property

    ''' <summary>
    ''' Archive has no DataMember attribute, unlike the properties above.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

End Class
