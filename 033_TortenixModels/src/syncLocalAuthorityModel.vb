' Local authority data with key, description, number and archive flag, each marked DataMember for
' data contract serialization.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncLocalAuthorityModel
    Inherits BaseModel

#Region "Properties"
    <DataMember>
    Public Property LocalAuthority As Guid
    <DataMember>
    Public Property LocalAuthorityDsc As String
    <DataMember>
    Public Property LocalAuthorityNo As String
    <DataMember>
    Public Property Archive As Boolean
#End Region

End Class
