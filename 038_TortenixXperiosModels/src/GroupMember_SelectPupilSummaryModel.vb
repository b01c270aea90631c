' Carries a pupil enrolment summary as descriptive text and values: status, start date, venue,
' debtor name, activity, subject, subsidy, remission, rate and bursary descriptions, duration and
' academic year. All are held as DataMember auto-properties on a ListBaseModel subclass.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class GroupMember_SelectPupilSummaryModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember>
    Public Property Status As String = ""

    <DataMember>
    Public Property PupilID As Guid? = Nothing

    <DataMember>
    Public Property PupilFirstName As String = ""

    <DataMember>
    Public Property PupilLastName As String = ""

    <DataMember>
    Public Property StartDate As Date? = Nothing

    <DataMember>
    Public Property VenueName As String = ""

    <DataMember>
    Public Property DebtorFirstName As String = ""

    <DataMember>
    Public Property DebtorLastName As String = ""

    <DataMember>
    Public Property ActivityDsc As String = ""

    ''' <summary>
    ''' The string descriptions from here down default to Nothing rather than an empty string, so
    ''' code that concatenates or trims them must allow for null.
    ''' </summary>
    <DataMember>
    Public Property SubjectDsc As String = Nothing

    <DataMember>
    Public Property SubsidyDsc As String = Nothing

    <DataMember>
    Public Property SubsidyFullDsc As String = Nothing

    <DataMember>
    Public Property RemissionDsc As String = Nothing

    <DataMember>
    Public Property Duration As Integer = 0

    <DataMember>
    Public Property ActivityRateDsc As String = Nothing

    <DataMember>
    Public Property Bursary1Dsc As String = Nothing

    <DataMember>
    Public Property Bursary2Dsc As String = Nothing

    <DataMember>
    Public Property AcademicYear As Guid = Guid.Empty

    ''' <summary>
    ''' Because Nothing converts to 0 for an Integer, an unset year number reads as 0.
    ''' </summary>
    <DataMember>
    Public Property AcademicYearNo As Integer = Nothing

#End Region

End Class
