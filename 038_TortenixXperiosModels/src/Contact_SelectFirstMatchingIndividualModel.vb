' Holds one nullable contact identifier on top of ListBaseModel; it starts without a value.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Contact_SelectFirstMatchingIndividualModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property ExistingContact As Guid?

    Public Sub New()
        ExistingContact = Nothing
    End Sub

End Class
