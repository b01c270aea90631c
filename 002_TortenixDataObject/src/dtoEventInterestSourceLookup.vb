''' <summary>
''' Stores a single lookup value.
''' </summary>
<Serializable>
<Runtime.Serialization.DataContract>
Public Class dtoEventInterestSourceLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' Overrides the base ID with a nullable Guid and keeps it in the data contract, so the key is
    ''' included when the row is serialized.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Overrides Property ID() As Nullable(Of Guid)

    ''' <summary>
    ''' The long DisplayName replaces the property name wherever columns are built from property
    ''' descriptors.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Event Interest Source Description")>
    Public Property EventInterestSourceDsc() As String

    ''' <summary>
    ''' Archive has no DisplayName, so bound columns show "Archive" as the header.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive() As Boolean

End Class
