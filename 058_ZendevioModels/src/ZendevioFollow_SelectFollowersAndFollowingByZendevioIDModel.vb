''' <summary>
''' Holds one follow relation: the relation id, the user id, an optional followed user or followed
''' group, a start time and the follower's name. IsFollowing is an Integer defaulting to 0. Every
''' non-nullable Guid starts as Guid.Empty rather than a random value. Since takes DateTime.Now when
''' the instance is built.
''' </summary>
Public Class ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <System.Runtime.Serialization.DataMember()>
    Public Property IsFollowing() As Integer = 0


    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioFollow() As Guid = Guid.Empty


    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioID() As Guid = Guid.Empty


    <System.Runtime.Serialization.DataMember()>
    Public Property FollowingZendevioID() As Guid? = Nothing


    <System.Runtime.Serialization.DataMember()>
    Public Property FollowingZendevioGroup() As Guid? = Nothing


    <System.Runtime.Serialization.DataMember()>
    Public Property Since() As Date = DateTime.Now


    <System.Runtime.Serialization.DataMember()>
    Public Property FollowerName() As String = Nothing

End Class
