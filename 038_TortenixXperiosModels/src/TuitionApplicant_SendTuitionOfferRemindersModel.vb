' Bundles the fields for one offer reminder as DataMember properties on a ListBaseModel subclass
' with no logic. These cover recipient contact and names, offer and application text, pupil and
' teacher names, open, close and start dates, and business and email-address details. Nullable
' dates and PupilID stay Nothing until known.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SendTuitionOfferRemindersModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' Each new instance gets its own Guid unless a caller replaces it.
    ''' </summary>
    <DataMember()>
    Public Property TuitionApplicant As Guid = Guid.NewGuid

    <DataMember()>
    Public Property ContactID As Guid = Guid.Empty

    <DataMember()>
    Public Property Title As String = ""

    <DataMember()>
    Public Property DebtorFirstName As String = ""

    <DataMember()>
    Public Property DebtorLastName As String = ""

    <DataMember()>
    Public Property Email As String = ""

    <DataMember()>
    Public Property ActivityPlanDsc As String = ""

    <DataMember()>
    Public Property OfferDetails As String = ""

    <DataMember()>
    Public Property ApplicationRef As String = ""

    <DataMember()>
    Public Property PupilID As Guid? = Nothing

    <DataMember()>
    Public Property OfferDate As Date? = Nothing

    <DataMember()>
    Public Property Narrative As String = ""

    ''' <summary>
    ''' Nothing on a Byte becomes 0, and the type caps the value at 255, so larger day counts cannot
    ''' be held.
    ''' </summary>
    <DataMember()>
    Public Property DaysOffersOpen As Byte = Nothing

    <DataMember()>
    Public Property InviteOpenPeriodText As String = ""

    ''' <summary>
    ''' This starts False, because Nothing converts to False for a Boolean.
    ''' </summary>
    <DataMember()>
    Public Property IncludeTimeInOfferEmails As Boolean = Nothing

    ''' <summary>
    ''' Unlike the debtor names, teacher and pupil names start as Nothing, so string handling must
    ''' allow for null.
    ''' </summary>
    <DataMember()>
    Public Property TeacherFirstName As String = Nothing

    <DataMember()>
    Public Property TeacherLastName As String = Nothing

    <DataMember()>
    Public Property BusinessName As String = ""

    <DataMember()>
    Public Property PupilFirstName As String = Nothing

    <DataMember()>
    Public Property PupilLastName As String = Nothing

    <DataMember()>
    Public Property CloseDate As Date? = Nothing

    <DataMember()>
    Public Property NextStartDate As Date? = Nothing

    <DataMember()>
    Public Property BusinessTelNo As String = ""


    <DataMember()>
    Public Property FromEmail As String = ""

    <DataMember()>
    Public Property ReplyEmail As String = ""


#End Region

End Class
