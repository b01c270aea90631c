' Holds one chart's settings as serializable properties (the query it reads, and an operator and a
' column for each axis), and exposes an archive flag and a row key through ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Chart definition over the query in QueryID. ID returns DashboardItem, the key that
''' LKDashboardPartModel.DashboardItem holds.
''' </summary>
Public Class LKDashboardItemModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property DashboardItem As Guid
    <DataMember>
    Public Property DashboardItemDsc As String
    <DataMember>
    Public Property QueryID As Guid
    <DataMember>
    Public Property XAxisOperator As Integer
    <DataMember>
    Public Property XAxisColumn As String
    <DataMember>
    Public Property YAxisOperator As Integer
    <DataMember>
    Public Property YAxisColumn As String
    ''' <summary>
    ''' Archive carries no DataMember attribute, so data-contract serialization leaves it out.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID has no storage of its own, so changing DashboardItem changes ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.DashboardItem
        End Get
    End Property
End Class
