' Holds one row of a venue waiting list as a property bag extending ListBaseModel, with no
' behaviour of its own. Every property carries DataMember. Nullable Guid, Date and Integer fields
' keep a missing value apart from a real one. Text fields start either as an empty string or as
' Nothing, so callers must test for both kinds.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SelectWaitingListByVenueModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember()>
    Public Property [Status] As String = ""
    <DataMember()>
    Public Property PupilID As Guid? = Nothing
    <DataMember()>
    Public Property StartDate As Date? = Nothing
    <DataMember()>
    Public Property ServiceType As Guid = Guid.Empty
    <DataMember()>
    Public Property CurrentLevel As String = ""
    <DataMember()>
    Public Property ContactName As String = ""
    <DataMember()>
    Public Property FirstName As String = ""
    <DataMember()>
    Public Property LastName As String = ""
    <DataMember()>
    Public Property TeacherFirstName As String = Nothing
    <DataMember()>
    Public Property TeacherLastName As String = Nothing
    ''' <summary>
    ''' Assigning Nothing to a Boolean gives False in Visual Basic, so a new instance reports False
    ''' until a caller sets it.
    ''' </summary>
    <DataMember()>
    Public Property HireRequired As Boolean = Nothing
    ''' <summary>
    ''' This starts as Guid.Empty here, whereas the send models seed a fresh Guid.
    ''' </summary>
    <DataMember()>
    Public Property TuitionApplicant As Guid = Guid.Empty

    ''' <summary>
    ''' This defaults to the local clock at construction, so an unfilled instance shows the moment
    ''' it was created rather than an empty date.
    ''' </summary>
    <DataMember()>
    Public Property ApplicationDateTime As Date = Date.Now

    <DataMember()>
    Public Property ProspectusItem As Guid? = Nothing

    <DataMember()>
    Public Property DebtorName As String = ""

    <DataMember()>
    Public Property DebtorLandline As String = ""

    <DataMember()>
    Public Property DebtorMobileNo As String = ""

    <DataMember()>
    Public Property DebtorEmail As String = ""

    <DataMember()>
    Public Property Subject As Guid? = Nothing

    <DataMember()>
    Public Property Title As String = Nothing

    <DataMember()>
    Public Property DescriptionDetail As String = Nothing

    <DataMember()>
    Public Property ActivityDsc As String = ""

    <DataMember()>
    Public Property Activity As Guid = Guid.Empty

    <DataMember()>
    Public Property Duration As Integer = 0

    <DataMember()>
    Public Property SubjectDsc As String = Nothing

    <DataMember()>
    Public Property RemissionDsc As String = Nothing

    <DataMember()>
    Public Property ActivityRateDsc As String = Nothing

    <DataMember()>
    Public Property PupilSchoolYear As Integer? = Nothing

    <DataMember()>
    Public Property PupilSchoolYearDsc As String = Nothing

    <DataMember()>
    Public Property Age As Integer? = Nothing

#End Region

End Class
