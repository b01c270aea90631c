Imports System.Runtime.Serialization

Public Class GlobalSearchModel
    Inherits Tortenix.Xperios.Core.BaseModel

    ''' <summary>
    ''' Until it is set, this is ZendevioContact, the enum's zero value, even if only
    ''' ZendevioGroupModel is filled.
    ''' </summary>
    <DataMember> Public Property GlobalSearchModelItemType As ZendevioEnums.GlobalSearchModelItemTypeEnum
    <DataMember> Public Property ZendevioContactModel As ZendevioContactModel
    <DataMember> Public Property ZendevioGroupModel As ZendevioGroupModel

    <DataMember> Public Property ItemName As String
    <DataMember> Public Property SortOrder As Integer

End Class
