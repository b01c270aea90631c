Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class Audition_SelectOnLineAvailabilityModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Unique Identifier for the Audition
    ''' </summary>
    <DataMember()>
    Public Property Audition As Guid

    ''' <summary>
    ''' Short Sumary of the Text
    ''' </summary>
    <DataMember()>
    Public Property AuditionDsc As String

    ''' <summary>
    ''' Cost of the Audition
    ''' </summary>
    <DataMember()>
    Public Property Cost As Decimal

    ''' <summary>
    ''' Is what is shown when we identify an Audition
    ''' </summary>
    <DataMember()>
    Public Property FullDsc As String

    ''' <summary>
    ''' Age Limit from Audition
    ''' </summary>
    <DataMember()>
    Public Property AgeFrom As Byte

    ''' <summary>
    ''' Age Limit for the Audition
    ''' </summary>
    <DataMember()>
    Public Property AgeTo As Byte

    ''' <summary>
    ''' Date from which a Audition is Live
    ''' </summary>
    <DataMember()>
    Public Property StartDate As Date

    ''' <summary>
    ''' End Date for a particular Audition
    ''' </summary>
    <DataMember()>
    Public Property EndDate As Date

    ''' <summary>
    ''' This is the Audition Code that can be used as a reference for the Audition
    ''' Should be unique for each Audition
    ''' </summary>
    <DataMember()>
    Public Property AuditionCode As String

    ''' <summary>
    ''' Indicates the Audition Level for the AuditionAudition
    ''' </summary>
    <DataMember()>
    Public Property ActivityLevel As Guid?

    ''' <summary>
    ''' Indicates the Audition ActivitySection for the AuditionAudition
    ''' </summary>
    <DataMember()>
    Public Property ActivitySection As Guid?

    Public Sub New()
        ' A fresh key per instance keeps defaults distinct.
        Audition = Guid.NewGuid
        AuditionDsc = ""
        Cost = 0D
        FullDsc = ""
        ' Ages are Byte, so each limit is 0 to 255. Both start at 0.
        AgeFrom = 0
        AgeTo = 0
        ' Both dates take Date.Now on construction, so a new audition starts with an almost
        ' zero-length window in local time.
        StartDate = Date.Now
        EndDate = Date.Now
        AuditionCode = ""
        ' Level and section use Nothing, not Guid.Empty, to mean not set. Check HasValue
        ' first, since reading Value on Nothing throws.
        ActivityLevel = Nothing
        ActivitySection = Nothing
    End Sub

End Class
