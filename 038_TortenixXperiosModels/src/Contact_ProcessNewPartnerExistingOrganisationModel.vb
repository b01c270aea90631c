Imports Tortenix.Xperios.Core

Public Class Contact_ProcessNewPartnerExistingOrganisationModel
    Inherits ListBaseModel

    ''' <summary>
    ''' All three IDs are nullable and start as Nothing, so read them only after checking HasValue.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property PartnerID As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property BookerID As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactAssociation As System.Guid? = Nothing

    <System.Runtime.Serialization.DataMember()> _
    Public Property ErrorNumber As Int32 = 0

    ''' <summary>
    ''' Defaults to Nothing, not an empty string. Check for Nothing before using it.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ErrorMessage As String = Nothing

End Class
