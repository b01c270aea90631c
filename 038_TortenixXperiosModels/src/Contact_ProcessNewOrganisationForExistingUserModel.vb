Imports Tortenix.Xperios.Core

Public Class Contact_ProcessNewOrganisationForExistingUserModel
    Inherits ListBaseModel

    ''' <summary>
    ''' PartnerID, BookerID and ContactAssociation stay Nothing unless set, so check HasValue before
    ''' use.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property PartnerID As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property BookerID As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactAssociation As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property PartnerName As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property ErrorNumber As Int32 = 0

    ''' <summary>
    ''' Starts as Nothing rather than an empty string, while ErrorNumber starts at 0.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ErrorMessage As String = Nothing

End Class
