''' <summary>
''' Records the consents given for a booking as a serializable record with its own Guid key. It can
''' point to a booking, a booking pupil and a request connection, each of which is optional. Six
''' numbered date and flag pairs, plus one flag for each contact channel and one for sharing with
''' partners, hold the answers. A new record starts with no links, no dates and no consent given.
''' </summary>
Public Class BookingConsentModel
    Inherits Xperios.Core.ListBaseModel

    <Runtime.Serialization.DataMember()>
    Public Property BookingConsent As Guid

    ''' <summary>
    ''' All three links are nullable, so a consent record can exist without a booking, pupil or
    ''' connection.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property BookingID As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property BookingPupil As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property RequestConnectionID As Guid?

    ''' <summary>
    ''' The dates are nullable, so an unset date is Nothing, while the matching ConsentGiven flag
    ''' with the same number defaults to False.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property ConsentDate1 As Date?

    <Runtime.Serialization.DataMember()>
    Public Property ConsentDate2 As Date?

    <Runtime.Serialization.DataMember()>
    Public Property ConsentDate3 As Date?

    <Runtime.Serialization.DataMember()>
    Public Property ConsentDate4 As Date?

    <Runtime.Serialization.DataMember()>
    Public Property ConsentDate5 As Date?

    <Runtime.Serialization.DataMember()>
    Public Property ConsentDate6 As Date?

    <Runtime.Serialization.DataMember()>
    Public Property ConsentGiven1 As Boolean

    <Runtime.Serialization.DataMember()>
    Public Property ConsentGiven2 As Boolean

    <Runtime.Serialization.DataMember()>
    Public Property ConsentGiven3 As Boolean

    <Runtime.Serialization.DataMember()>
    Public Property ConsentGiven4 As Boolean

    <Runtime.Serialization.DataMember()>
    Public Property ConsentGiven5 As Boolean

    <Runtime.Serialization.DataMember()>
    Public Property ConsentGiven6 As Boolean

    ''' <summary>
    ''' Each contact channel has its own flag, so consent to one channel gives none to the others.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property ConsentToEmailGiven As Boolean

    <Runtime.Serialization.DataMember()>
    Public Property ConsentToSMSGiven As Boolean

    <Runtime.Serialization.DataMember()>
    Public Property ConsentToMailGiven As Boolean

    <Runtime.Serialization.DataMember()>
    Public Property ConsentToPhoneGiven As Boolean

    <Runtime.Serialization.DataMember()>
    Public Property ConsentToShareToPartners As Boolean

    Public Sub New()
        Me.BookingConsent = Guid.NewGuid
        Me.BookingID = Nothing
        Me.BookingPupil = Nothing
        Me.RequestConnectionID = Nothing
        Me.ConsentDate1 = Nothing
        Me.ConsentDate2 = Nothing
        Me.ConsentDate3 = Nothing
        Me.ConsentDate4 = Nothing
        Me.ConsentDate5 = Nothing
        Me.ConsentDate6 = Nothing
        ' Every consent flag starts False, so a fresh record grants nothing until a flag is set
        ' explicitly.
        Me.ConsentGiven1 = False
        Me.ConsentGiven2 = False
        Me.ConsentGiven3 = False
        Me.ConsentGiven4 = False
        Me.ConsentGiven5 = False
        Me.ConsentGiven6 = False
        Me.ConsentToEmailGiven = False
        Me.ConsentToSMSGiven = False
        Me.ConsentToMailGiven = False
        Me.ConsentToPhoneGiven = False
        Me.ConsentToShareToPartners = False
    End Sub

End Class
