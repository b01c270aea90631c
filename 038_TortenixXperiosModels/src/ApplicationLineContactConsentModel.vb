' Records one answer to a consent question for an application line, keyed by its own Guid.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class ApplicationLineContactConsentModel
    Inherits ListBaseModel
    ' PK
    <DataMember()>
    Public Property ApplicationLineContactConsent As Guid
    <DataMember()>
    Public Property ApplicationLine As Guid
    <DataMember()>
    Public Property ConsentQuestion As Guid
    ''' <summary>
    ''' Stays Nothing until a date is set, while ConsentGiven starts as False.
    ''' </summary>
    <DataMember()>
    Public Property ConsentDate As Date?
    <DataMember()>
    Public Property ConsentGiven As Boolean
    Public Sub New()
        ApplicationLineContactConsent = Guid.NewGuid()
        ' Both links start as Guid.Empty and need to be set before the record means anything.
        ApplicationLine = Guid.Empty
        ConsentQuestion = Guid.Empty
        ConsentDate = Nothing
        ConsentGiven = False
    End Sub
End Class
