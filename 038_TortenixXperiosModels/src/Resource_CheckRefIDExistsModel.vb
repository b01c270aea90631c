' Holds one nullable count of matching resources, Nothing until assigned.
Imports System.Runtime.Serialization

Public Class Resource_CheckRefIDExistsModel
    Inherits Core.ListBaseModel

    <DataMember>
    Public Property MatchingResources() As Integer? = Nothing

End Class
