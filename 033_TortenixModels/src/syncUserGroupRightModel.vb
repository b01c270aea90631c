Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKUserGroupRightModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncUserGroupRightModel
    Inherits BaseModel

    <DataMember()>
    Public Property UserGroupRight As Guid

    <DataMember()>
    Public Property UserGroup As Guid

    <DataMember()>
    Public Property FunctionKey As String

    <DataMember()>
    Public Property ReadAccess As Boolean

    <DataMember()>
    Public Property WriteAccess As Boolean

    <DataMember()>
    Public Property ExecuteAccess As Boolean


End Class
