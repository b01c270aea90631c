''' <summary>
''' Stores a single lookup value.
''' </summary>
<Serializable>
<Runtime.Serialization.DataContract>
Public Class dtoProductLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' Overrides the base key as a nullable Guid that is included in the data contract.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Overrides Property ID() As Nullable(Of Guid)

    ''' <summary>
    ''' DisplayName gives descriptor-based UI the label "Product Description".
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Product Description")>
    Public Property ProductDsc() As String

    ''' <summary>
    ''' Archive has no DisplayName, so the column header falls back to "Archive".
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive() As Boolean

End Class
