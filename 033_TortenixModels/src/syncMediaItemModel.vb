' Media item data with key, description, media type and archive flag, each marked DataMember for
' data contract serialization.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncMediaItemModel
    Inherits BaseModel

#Region "Properties"
    <DataMember>
    Public Property MediaItem As Guid
    <DataMember>
    Public Property MediaItemDsc As String
    <DataMember>
    Public Property MediaType As String
    <DataMember>
    Public Property Archive As Boolean
#End Region

End Class
