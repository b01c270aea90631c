' Carries the contact-consent values of LKContactConsentModel with each property marked
' DataMember, leaving out Archive and the interface ID.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncContactConsentModel
    Inherits BaseModel

    <DataMember>
    Public Property ContactConsent As Guid
    <DataMember>
    Public Property ContactID As Guid
    <DataMember>
    Public Property ConsentQuestion As Guid
    <DataMember>
    Public Property ConsentDate As DateTime?
    <DataMember>
    Public Property ConsentGiven As Boolean
End Class
