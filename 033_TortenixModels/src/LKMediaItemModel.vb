' Lookup row for media items with a Guid key, a description, a MediaType string and an archive
' flag behind ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKMediaItemModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    Public Property MediaItem As Guid
    Public Property MediaItemDsc As String
    Public Property MediaType As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

#Region "ByPass Properties"
    ''' <summary>
    ''' Read-only alias of MediaItem, so setting MediaItem changes ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return MediaItem
        End Get
    End Property
#End Region

End Class
