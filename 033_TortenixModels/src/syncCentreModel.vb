' Carries a reduced centre record for serialization: its key, optional area and manager links,
' financial code, archive flag and an optional archive date, with no contact or address fields.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncCentreModel
    Inherits BaseModel

    <DataMember>
    Public Property CentreID As Guid
    <DataMember>
    Public Property Area As Nullable(Of Guid)
    <DataMember>
    Public Property Manager As Nullable(Of Guid)
    <DataMember>
    Public Property FinancialCode As String
    <DataMember>
    Public Property Archive As Boolean
    <DataMember>
    Public Property ArchivedDate As Nullable(Of Date)
End Class
