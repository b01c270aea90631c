' Describes one service request as a task-list row: its identifier, contact, service type
' description and category, request date and status. The constructor blanks the strings and sets
' the category to ScheduledPurchases.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ServiceRequest_TaskModel
    Inherits ListBaseModel

    Public Sub New()
        ID = Guid.Empty
        ContactName = ""
        ServiceTypeDsc = ""
        ' Nothing for a Date is its minimum value, not a missing value.
        RequestDate = Nothing
        Status = ""
        ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ScheduledPurchases

    End Sub

    <DataMember()>
    Public Property ID As Guid
    <DataMember()>
    Public Property ContactName As String
    <DataMember()>
    Public Property ServiceTypeDsc As String
    <DataMember()>
    Public Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
    <DataMember()>
    Public Property RequestDate As Date
    <DataMember()>
    Public Property Status As String

End Class
