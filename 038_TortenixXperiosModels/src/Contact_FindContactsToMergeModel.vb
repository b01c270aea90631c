Imports Tortenix.Xperios.Core

Public Class Contact_FindContactsToMergeModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Starts as a new random Guid, so a non-empty value does not show a contact was loaded.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ContactID As System.Guid = System.Guid.NewGuid()
End Class
