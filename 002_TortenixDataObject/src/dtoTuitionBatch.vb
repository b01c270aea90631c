' Flat serializable record for one row of a tuition batch: batch and pupil identifiers, pupil
' details and address, venue and activity plan, ethnic group, parent contacts, two flags, funding,
' status and school year. Every member is an auto-property marked DataMember with no logic, so
' unset values fall back to language defaults.
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoTuitionBatch

    ''' <summary>
    ''' Guid properties default to Guid.Empty, so an unfilled TuitionBatchID or PupilID reads as
    ''' Guid.Empty rather than Nothing.
    ''' </summary>
    <DataMember()> Public Property TuitionBatchID As Guid
    <DataMember()> Public Property UPID As String
    <DataMember()> Public Property SEN As String

    <DataMember()> Public Property FirstName As String
    <DataMember()> Public Property MiddleName As String
    <DataMember()> Public Property LastName As String
    <DataMember()> Public Property Gender As String
    ''' <summary>
    ''' Date is a value type, so an unfilled DOB reads as Date.MinValue.
    ''' </summary>
    <DataMember()> Public Property DOB As Date

    <DataMember()> Public Property AddressLine1 As String
    <DataMember()> Public Property AddressLine2 As String
    <DataMember()> Public Property Town As String
    <DataMember()> Public Property County As String
    <DataMember()> Public Property PostCode As String
    <DataMember()> Public Property Venue As String
    <DataMember()> Public Property ActivityPlan As String

    <DataMember()> Public Property EthnicGroup As String

    <DataMember()> Public Property ParentTitle As String
    <DataMember()> Public Property ParentFirstName As String
    <DataMember()> Public Property ParentMiddleName As String
    <DataMember()> Public Property ParentLastName As String
    <DataMember()> Public Property ParentLandLine1 As String
    <DataMember()> Public Property ParentMobile1 As String
    <DataMember()> Public Property ParentLandLine2 As String
    <DataMember()> Public Property ParentEmail As String

    ''' <summary>
    ''' Both flags default to False, so a value that was never set cannot be told apart from a real
    ''' False.
    ''' </summary>
    <DataMember()> Public Property FreeSchoolMeals As Boolean
    <DataMember()> Public Property LookedAfterChild As Boolean
    <DataMember()> Public Property Funding As String
    <DataMember()> Public Property Status As String

    <DataMember()> Public Property PupilID As Guid
    <DataMember()> Public Property StatusText As String
    ''' <summary>
    ''' SchoolYear reads 0 when unset, and no range is enforced here.
    ''' </summary>
    <DataMember()> Public Property SchoolYear As Integer

End Class
