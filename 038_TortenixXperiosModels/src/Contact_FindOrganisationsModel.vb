Imports Tortenix.Xperios.Core

Public Class Contact_FindOrganisationsModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Each instance gets its own new Guid, so even an unfilled result carries a unique, non-empty
    ''' ID.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactID As System.Guid = System.Guid.NewGuid()

    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactName As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property AddressLine1 As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property Town As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property PostCode As String = ""

End Class
