' Holds one user group row, with its UserGroup key and UserGroupDsc text, and meets
' ILKRowBaseModel through an Archive flag and an ID that returns UserGroup.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKUserGroupModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    <DataMember()>
    Public Property UserGroup As Guid

    <DataMember()>
    Public Property UserGroupDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return UserGroup
        End Get
    End Property
#End Region

End Class
