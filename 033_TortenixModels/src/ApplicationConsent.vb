' Defines two serializable records of an answer to a consent question, one tied to an application
' and one to an application line, both built on ListBaseModel.
Imports System.Runtime.Serialization

#Region "Application Contact Consent"
Public Class ApplicationContactConsentModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Each new instance gets a fresh random key, while the reference GUIDs start empty until a
    ''' caller assigns them.
    ''' </summary>
    <DataMember> _
    Public Property ApplicationContactConsent As Guid = Guid.NewGuid()

    <DataMember> _
    Public Property ApplicationID As Guid = Guid.Empty

    <DataMember> _
    Public Property ConsentQuestion As Guid = Guid.Empty

    <DataMember> _
    Public Property ConsentDate As DateTime? = Nothing

    <DataMember> _
    Public Property ConsentGiven As Boolean = False

End Class
#End Region

#Region "Application Line Contact Consent"
Public Class ApplicationLineContactConsentModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember> _
    Public Property ApplicationLineContactConsent As Guid = Guid.NewGuid()

    <DataMember> _
    Public Property ApplicationLine As Guid = Guid.Empty

    <DataMember> _
    Public Property ConsentQuestion As Guid = Guid.Empty

    <DataMember> _
    Public Property ConsentDate As DateTime? = Nothing

    <DataMember> _
    Public Property ConsentGiven As Boolean = False

End Class
#End Region
