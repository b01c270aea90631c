' Models one comment with a rating on a directory entry, created with a random comment ID, empty
' text, rating 0 and no entry linked (Guid.Empty).
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class ZendevioDirectoryCommentModel
    Inherits ListBaseModel

    <DataMember>
    Public Property ZendevioDirectoryComment As Guid
    <DataMember>
    Public Property Comment As String
    <DataMember>
    Public Property Rating As Single
    <DataMember>
    Public Property ZendevioDirectoryEntry As Guid

    Public Sub New()
        ZendevioDirectoryComment = Guid.NewGuid
        Comment = ""
        Rating = 0
        ZendevioDirectoryEntry = Guid.Empty
    End Sub

End Class
