' Holds one image result: preview, web-sized and large image URLs with their pixel sizes, counts
' such as views, downloads and likes, and the uploader's id, name and image URL. Each property
' carries a DataMember attribute from System.Runtime.Serialization, so a data-contract serializer
' can map it.
Imports System.Runtime.Serialization

Public Class PixabayHit
    <DataMember>
    Public Property Id As Integer
    <DataMember>
    Public Property PageURL As String
    <DataMember>
    Public Property Type As String
    <DataMember>
    Public Property Tags As String
    <DataMember>
    Public Property PreviewURL As String
    <DataMember>
    Public Property PreviewWidth As Integer
    <DataMember>
    Public Property PreviewHeight As Integer
    <DataMember>
    Public Property WebformatURL As String
    <DataMember>
    Public Property WebformatWidth As Integer
    <DataMember>
    Public Property WebformatHeight As Integer
    <DataMember>
    Public Property LargeImageURL As String
    <DataMember>
    Public Property ImageWidth As Integer
    <DataMember>
    Public Property ImageHeight As Integer
    <DataMember>
    Public Property ImageSize As Integer
    <DataMember>
    Public Property Views As Integer
    <DataMember>
    Public Property Downloads As Integer
    <DataMember>
    Public Property Collections As Integer
    <DataMember>
    Public Property Likes As Integer
    <DataMember>
    Public Property Comments As Integer
    <DataMember>
    Public Property User_Id As Integer
    <DataMember>
    Public Property User As String
    <DataMember>
    Public Property UserImageURL As String

End Class
