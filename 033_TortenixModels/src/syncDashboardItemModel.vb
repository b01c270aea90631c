Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports System
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

''' <summary>
''' Base Sync DashboardItem model
''' </summary>
Public Class syncDashboardItemModel
    Inherits BaseModel

    ''' <summary>
    ''' DashBoardItem
    ''' </summary>
    <DataMember>
    Public Property DashBoardItem As Guid

    ''' <summary>
    ''' DashBoardItemDsc
    ''' </summary>
    <DataMember>
    Public Property DashBoardItemDsc As String

    ''' <summary>
    ''' QueryID
    ''' </summary>
    <DataMember>
    Public Property QueryID As Guid

    ''' <summary>
    ''' XAxisOperator
    ''' </summary>
    <DataMember>
    Public Property XAxisOperator As Integer

    ''' <summary>
    ''' XAxisColumn
    ''' </summary>
    <DataMember>
    Public Property XAxisColumn As String

    ''' <summary>
    ''' YAxisOperator
    ''' </summary>
    <DataMember>
    Public Property YAxisOperator As Integer

    ''' <summary>
    ''' YAxisColumn
    ''' </summary>
    <DataMember>
    Public Property YAxisColumn As String

    ''' <summary>
    ''' Archive
    ''' </summary>
    <DataMember>
    Public Property Archive As Boolean

End Class
