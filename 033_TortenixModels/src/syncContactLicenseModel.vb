' Carries the contact-license values of LKContactLicenseModel with each property marked
' DataMember, leaving out Archive and the interface ID.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncContactLicenseModel
    Inherits BaseModel


    <DataMember>
    Public Property ContactLicense As Guid

    <DataMember>
    Public Property ContactID As Guid
    <DataMember>
    Public Property ProductID As Guid
    <DataMember>
    Public Property FromDate As Date
    ''' <summary>
    ''' Nullable, so a missing end date stays Nothing instead of a default Date.
    ''' </summary>
    <DataMember>
    Public Property ToDate As Date?
    <DataMember>
    Public Property UserID As Guid
    <DataMember>
    Public Property DateStamp As Date

End Class
