Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKTuitionApplicantModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncTuitionApplicantModel
    Inherits BaseModel

    <DataMember()>
    Public Property TuitionApplicant As Guid

    <DataMember()>
    Public Property PupilID As Guid

    <DataMember()>
    Public Property Booker As Nullable(Of Guid)

    <DataMember()>
    Public Property ServiceType As Guid

    <DataMember()>
    Public Property VenueContactID As Guid

    <DataMember()>
    Public Property Debtor As Nullable(Of Guid)

    <DataMember()>
    Public Property InvoiceTransID As Nullable(Of Guid)

    <DataMember()>
    Public Property ActivityPlan As Guid?

    <DataMember()>
    Public Property ApplicationDateTime As Date

    <DataMember()>
    Public Property ApplicationRef As String

    <DataMember()>
    Public Property Status As String

    <DataMember()>
    Public Property InterestSource As Nullable(Of Guid)

    <DataMember()>
    Public Property ProspectusItem As Nullable(Of Guid)

    <DataMember()>
    Public Property Title As String

    <DataMember()>
    Public Property PriceDetail As String

    <DataMember()>
    Public Property StartDate As Date

    <DataMember()>
    Public Property HireRequired As Boolean

    <DataMember()>
    Public Property CurrentLevel As String

    <DataMember()>
    Public Property AdditionalInformationForm As Nullable(Of Guid)

    <DataMember()>
    Public Property AdditionalInformationXML As String

    <DataMember()>
    Public Property HireInformationForm As Nullable(Of Guid)

    <DataMember()>
    Public Property HireInformationXML As String

    <DataMember()>
    Public Property TeacherID As Guid?

    <DataMember()>
    Public Property FinishDate As Nullable(Of Date)

    <DataMember()>
    Public Property LeaveReason As Nullable(Of Guid)

    <DataMember()>
    Public Property Tags As String


End Class
