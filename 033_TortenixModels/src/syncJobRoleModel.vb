' Carries the job role Guid, description and Archive flag, each marked DataMember, with no ID
' property.
Imports System.Runtime.Serialization
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class syncJobRoleModel
    Inherits BaseModel

    <DataMember>
    Public Property JobRole As Guid
    <DataMember>
    Public Property JobRoleDsc As String
    <DataMember>
    Public Property Archive As Boolean

End Class
