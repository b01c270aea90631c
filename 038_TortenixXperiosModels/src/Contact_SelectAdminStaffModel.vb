Imports Tortenix.Xperios.Core

Public Class Contact_SelectAdminStaffModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Starts as a new random Guid, so a non-empty ID does not show the record was filled.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactID As System.Guid = System.Guid.NewGuid()

    <System.Runtime.Serialization.DataMember()> _
    Public Property FirstName As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property LastName As String = ""

    <System.Runtime.Serialization.DataMember()> _
    Public Property Email As String = ""

    ''' <summary>
    ''' Nullable, so Nothing means no linked ID.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ZendevioContactID As System.Guid? = Nothing

End Class
