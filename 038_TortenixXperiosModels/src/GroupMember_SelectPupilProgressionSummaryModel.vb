' Carries a pupil progression summary with pupil, hire, venue, activity and resource group,
' academic year and school-year offset, plus optional remission, subsidy and school ids, all as
' DataMember auto-properties on a ListBaseModel subclass.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class GroupMember_SelectPupilProgressionSummaryModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember>
    Public Property PupilID As Guid? = Nothing

    <DataMember>
    Public Property HireID As Guid? = Nothing

    <DataMember>
    Public Property DOB As Date? = Nothing

    ''' <summary>
    ''' Assigning Nothing to a non-nullable Guid yields Guid.Empty, so an unset venue reads as the
    ''' empty Guid rather than null.
    ''' </summary>
    <DataMember>
    Public Property VenueContactID As Guid = Nothing

    <DataMember>
    Public Property VenueName As String = ""

    <DataMember>
    Public Property PupilFirstName As String = ""

    <DataMember>
    Public Property PupilLastName As String = ""

    <DataMember>
    Public Property ActivityDsc As String = ""

    <DataMember>
    Public Property ResourceGroupDsc As String = ""

    <DataMember>
    Public Property AcademicYear As Guid = Guid.Empty

    ''' <summary>
    ''' Nothing assigned to an Integer becomes 0, so 0 here cannot be told apart from an unset year
    ''' number, and the same holds for SchoolYearOffset.
    ''' </summary>
    <DataMember>
    Public Property AcademicYearNo As Integer = Nothing

    <DataMember>
    Public Property SchoolYearOffset As Integer = Nothing

    <DataMember>
    Public Property Remission As Guid? = Nothing

    <DataMember>
    Public Property Subsidy As Guid? = Nothing

    <DataMember>
    Public Property OfferApplicants As Boolean? = Nothing

    <DataMember>
    Public Property SchoolID As Guid? = Nothing

#End Region

End Class
