Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKUserGroupModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncUserGroupModel
    Inherits BaseModel

    <DataMember()>
    Public Property UserGroup As Guid

    <DataMember()>
    Public Property UserGroupDsc As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
