' Carries the same five issue severity fields as LKIssueSeverityModel, each marked DataMember, but
' does not implement ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class syncIssueSeverityModel
    Inherits BaseModel

    <DataMember>
    Public Property IssueSeverity As Guid
    <DataMember>
    Public Property IssueSeverityDsc As String
    <DataMember>
    Public Property IssueSeverityFullDsc As String
    <DataMember>
    Public Property IssueSeverityImportance As Byte
    <DataMember>
    Public Property Archive As Boolean
End Class
