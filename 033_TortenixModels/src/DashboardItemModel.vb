' Describes a serializable dashboard chart record: the query it draws from, plus an operator and a
' column name for each axis. The overrides expose it to generic record handling as a
' tblDashboardItem row keyed by DashBoardItem and described by DashBoardItemDsc.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class DashboardItemModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property DashBoardItem As Guid
    <DataMember> Public Property DashBoardItemDsc As String
    <DataMember> Public Property QueryID As Guid
    <DataMember> Public Property XAxisOperator As Integer
    <DataMember> Public Property XAxisColumn As String
    <DataMember> Public Property YAxisOperator As Integer
    <DataMember> Public Property YAxisColumn As String

    Sub New()
        ' Each new item gets a fresh GUID, while QueryID and both operators start at Guid.Empty
        ' and 0.
        Me.DashBoardItem = Guid.NewGuid
        Me.DashBoardItemDsc = ""
        Me.QueryID = Nothing
        Me.XAxisOperator = Nothing
        Me.XAxisColumn = ""
        Me.YAxisOperator = Nothing
        Me.YAxisColumn = ""
        Me.Archive = False
    End Sub

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.DashBoardItemDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblDashboardItem"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.DashBoardItem
        End Get
    End Property

End Class
