' Holds one list row that links an audition applicant to its pupil, debtor, booker and audition,
' flattened with their names and the audition's status, description and dates. Every property is a
' data member. The constructor gives each property a non-null starting value, so no string begins
' as Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class AuditionApplicant_SelectByContactModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property AuditionApplicant As Guid

    <DataMember()>
    Public Property PupilId As Guid

    <DataMember()>
    Public Property Debtor As Guid

    <DataMember()>
    Public Property Booker As Guid

    <DataMember()>
    Public Property Status As String

    <DataMember()>
    Public Property ApplicationDateTime As Date

    <DataMember()>
    Public Property ApplicationRef As String

    <DataMember()>
    Public Property Audition As Guid

    <DataMember()>
    Public Property AuditionStatus As String

    <DataMember()>
    Public Property AuditionDsc As String

    <DataMember()>
    Public Property StartDate As Date

    <DataMember()>
    Public Property EndDate As Date

    <DataMember()>
    Public Property DebtorTitle As String

    <DataMember()>
    Public Property DebtorFirstName As String

    <DataMember()>
    Public Property DebtorLastName As String

    <DataMember()>
    Public Property DebtorContactName As String

    <DataMember()>
    Public Property DebtorIndividual As Boolean

    <DataMember()>
    Public Property BookerTitle As String

    <DataMember()>
    Public Property BookerFirstName As String

    <DataMember()>
    Public Property BookerLastName As String

    <DataMember()>
    Public Property PupilFirstName As String

    <DataMember()>
    Public Property PupilLastName As String

    Public Sub New()
        ' Only the applicant key gets a fresh Guid, so each new instance has its own identity. The
        ' linked keys below stay Guid.Empty until set.
        AuditionApplicant = Guid.NewGuid
        PupilId = Guid.Empty
        Debtor = Guid.Empty
        Booker = Guid.Empty
        Status = ""
        ApplicationDateTime = Date.Now
        ApplicationRef = ""
        Audition = Guid.Empty
        AuditionStatus = ""
        AuditionDsc = ""
        ' Date.Now is read separately for each date, so on a new instance ApplicationDateTime,
        ' StartDate and EndDate can differ by a few ticks.
        StartDate = Date.Now
        EndDate = Date.Now
        DebtorTitle = ""
        DebtorFirstName = ""
        DebtorLastName = ""
        DebtorContactName = ""
        DebtorIndividual = False
        BookerTitle = ""
        BookerFirstName = ""
        BookerLastName = ""
        PupilFirstName = ""
        PupilLastName = ""
    End Sub

End Class
