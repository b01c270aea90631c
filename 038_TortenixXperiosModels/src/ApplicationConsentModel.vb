' Holds the consent answers for an application, keyed by its own Guid, with optional links to an
' application, an application line and a request connection. It has six numbered nullable consent
' dates, six numbered consent flags, four contact-channel flags and a partner-sharing flag. Every
' property is marked as a data member for serialization.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class ApplicationConsentModel
    Inherits ListBaseModel
    <DataMember()>
    Public Property ApplicationConsent As Guid
    <DataMember()>
    Public Property ApplicationID As Guid?
    <DataMember()>
    Public Property ApplicationLine As Guid?
    <DataMember()>
    Public Property RequestConnectionID As Guid?
    <DataMember()>
    Public Property ConsentDate1 As Date?
    <DataMember()>
    Public Property ConsentDate2 As Date?
    <DataMember()>
    Public Property ConsentDate3 As Date?
    <DataMember()>
    Public Property ConsentDate4 As Date?
    <DataMember()>
    Public Property ConsentDate5 As Date?
    <DataMember()>
    Public Property ConsentDate6 As Date?
    <DataMember()>
    Public Property ConsentGiven1 As Boolean
    <DataMember()>
    Public Property ConsentGiven2 As Boolean
    <DataMember()>
    Public Property ConsentGiven3 As Boolean
    <DataMember()>
    Public Property ConsentGiven4 As Boolean
    <DataMember()>
    Public Property ConsentGiven5 As Boolean
    <DataMember()>
    Public Property ConsentGiven6 As Boolean
    <DataMember()>
    Public Property ConsentToEmailGiven As Boolean
    <DataMember()>
    Public Property ConsentToSMSGiven As Boolean
    <DataMember()>
    Public Property ConsentToMailGiven As Boolean
    <DataMember()>
    Public Property ConsentToPhoneGiven As Boolean
    <DataMember()>
    Public Property ConsentToShareToPartners As Boolean
    Public Sub New()
        ' Each new instance gets a fresh random key; a model filled from stored data must have
        ' this value overwritten.
        ApplicationConsent = Guid.NewGuid()
        ' These assignments repeat the values the properties would have anyway: no links, no dates
        ' and every flag False.
        ApplicationID = Nothing
        ApplicationLine = Nothing
        RequestConnectionID = Nothing
        ConsentDate1 = Nothing
        ConsentDate2 = Nothing
        ConsentDate3 = Nothing
        ConsentDate4 = Nothing
        ConsentDate5 = Nothing
        ConsentDate6 = Nothing
        ConsentGiven1 = False
        ConsentGiven2 = False
        ConsentGiven3 = False
        ConsentGiven4 = False
        ConsentGiven5 = False
        ConsentGiven6 = False
        ConsentToEmailGiven = False
        ConsentToSMSGiven = False
        ConsentToMailGiven = False
        ConsentToPhoneGiven = False
        ConsentToShareToPartners = False
    End Sub
End Class
