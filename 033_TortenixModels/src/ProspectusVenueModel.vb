' Links a prospectus to a venue by Guid, with its own fresh key per instance.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class ProspectusVenueModel
    Inherits ListBaseModel

    <DataMember()> Public Property ProspectusVenue As Guid = Guid.NewGuid
    <DataMember()> Public Property Prospectus As Guid = Guid.Empty
    <DataMember()> Public Property VenueID As Guid = Guid.Empty


End Class
