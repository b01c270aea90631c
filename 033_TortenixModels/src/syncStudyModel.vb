Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKStudyModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncStudyModel
    Inherits BaseModel

    <DataMember()>
    Public Property Study As Guid

    <DataMember()>
    Public Property StudyDsc As String

    <DataMember()>
    Public Property StudyCode As String

    <DataMember()>
    Public Property ServiceType As Guid

    <DataMember()>
    Public Property StartDate As Date

    <DataMember()>
    Public Property EndDate As Date

    <DataMember()>
    Public Property Instructions As String

    <DataMember()>
    Public Property StudyStatus As String

    <DataMember()>
    Public Property VATCode As Guid

    <DataMember()>
    Public Property PaymentDueBy As Date

    <DataMember()>
    Public Property OfferInstallments As Boolean

    <DataMember()>
    Public Property Archive As Boolean


End Class
