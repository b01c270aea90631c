' Holds one dashboard part row, linking a described part to a dashboard item, a user and a chart
' type, and exposes it through ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKDashboardPartModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property DashboardPart As Guid
    <DataMember>
    Public Property DashboardPartDsc As String
    <DataMember>
    Public Property DashboardItem As Guid
    <DataMember>
    Public Property UserID As Guid
    <DataMember>
    Public Property ChartType As Integer
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID reads DashboardPart directly, so the part Guid serves as the row key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.DashboardPart
        End Get
    End Property
End Class
