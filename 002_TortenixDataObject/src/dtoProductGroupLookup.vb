''' <summary>
''' Stores a single lookup value.
''' </summary>
<Serializable>
<Runtime.Serialization.DataContract>
Public Class dtoProductGroupLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' The nullable Guid key overrides the base row ID and is serialized as a data member.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Overrides Property ID() As Nullable(Of Guid)

    ''' <summary>
    ''' Bound grids show "Product Group Description" for this column.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Product Group Description")>
    Public Property ProductGroupDsc() As String

    ''' <summary>
    ''' Archive is a serialized Boolean with no display label, and it defaults to False.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive() As Boolean

End Class
