' Holds a user group record with its description and list of rights, and supplies the group key,
' description and table name to the record-card base; rights made through AddUserGroupRight are
' already linked to the group.
Imports System.Runtime.Serialization
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class UserGroupModel : Inherits RecordCardBaseModel

    <DataMember()>
    Public Property UserGroup As Guid = Guid.NewGuid
    <DataMember()>
    Public Property UserGroupDsc As String = ""

    <DataMember()>
    Public Property UserGroupRightModels As List(Of UserGroupRightModel)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return UserGroupDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblUserGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return UserGroup
        End Get
    End Property

    Public Sub New()
        Archive = False
        ' Starting with an empty list lets AddUserGroupRight append without a null check.
        UserGroupRightModels = New List(Of UserGroupRightModel)
    End Sub

    Public Function AddUserGroupRight() As UserGroupRightModel
        Dim newUserGroupRightModel As New UserGroupRightModel
        ' Copies the current key, so the right keeps the old key if UserGroup changes later.
        newUserGroupRightModel.UserGroup = UserGroup
        Me.UserGroupRightModels.Add(newUserGroupRightModel)
        Return newUserGroupRightModel
    End Function


End Class
