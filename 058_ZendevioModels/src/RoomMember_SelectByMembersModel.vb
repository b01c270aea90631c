''' <summary>
''' Carries one room Guid, set to a fresh random value for each new instance.
''' </summary>
Public Class RoomMember_SelectByMembersModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <System.Runtime.Serialization.DataMember()>
    Public Property Room() As Guid = Guid.NewGuid

End Class
