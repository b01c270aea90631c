' Holds one serializable list entry linking a dashboard item to a user, a query predicate and a
' chart type. Each new part gets a fresh GUID, while its links start as Guid.Empty until assigned.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class DashboardPartModel
    Inherits ListBaseModel

    <DataMember> Public Property DashboardPart As Guid
    <DataMember> Public Property DashboardPartDsc As String
    <DataMember> Public Property DashboardItem As Guid
    <DataMember> Public Property UserID As Guid
    <DataMember> Public Property QueryPredicateID As Guid
    <DataMember> Public Property ChartType As Integer

    Sub New()
        Me.DashboardPart = Guid.NewGuid
        Me.DashboardPartDsc = ""
        Me.DashboardItem = Nothing
        Me.UserID = Nothing
        Me.QueryPredicateID = Nothing
        Me.ChartType = Nothing
    End Sub

End Class
