''' <summary>
''' Stores a single lookup value.
''' </summary>
<Serializable>
<Runtime.Serialization.DataContract>
Public Class dtoBusinessTypeLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' Overrides the base row key as a nullable Guid, and marks it DataMember because the
    ''' DataContract serializer writes only members that carry that mark.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Overrides Property ID() As Nullable(Of Guid)

    ''' <summary>
    ''' Grids and other components that read property descriptors show "Business Type" here instead
    ''' of the property name.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Business Type")>
    Public Property BusinessTypeDsc() As String

    ''' <summary>
    ''' Archive is serialized but has no DisplayName, so descriptor-based UI labels it with the
    ''' property name.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive() As Boolean

End Class
