' Leave reason data whose properties are all DataMember-marked for data contract serialization,
' with no ID alias.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncLeaveReasonModel
    Inherits BaseModel

#Region "Properties"
    <DataMember>
    Public Property LeaveReason As Guid
    <DataMember>
    Public Property LeaveReasonDsc As String
    <DataMember>
    Public Property Archive As Boolean
#End Region

End Class
