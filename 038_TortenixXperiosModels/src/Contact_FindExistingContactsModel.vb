Imports Tortenix.Xperios.Core

Public Class Contact_FindExistingContactsModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Defaults to a new random Guid rather than Guid.Empty, so a non-empty ID does not prove the
    ''' row came from a search.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactID As System.Guid = System.Guid.NewGuid()

    <System.Runtime.Serialization.DataMember()> _
    Public Property FirstName As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property LastName As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property LandLine1 As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property Mobile1 As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property Email As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property AddressLine1 As String = ""

    ''' <summary>
    ''' Nullable, so Nothing means no linked ID is set.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ZendevioContactID As System.Guid? = Nothing


End Class
