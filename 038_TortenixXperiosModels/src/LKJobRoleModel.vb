' Carries one job-role row, a JobRole Guid and its JobRoleDsc text, on a BaseModel subclass; ID
' reads JobRole to meet ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKJobRoleModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property JobRole As Guid

    <DataMember>
    Public Property JobRoleDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return JobRole
        End Get
    End Property
End Class
