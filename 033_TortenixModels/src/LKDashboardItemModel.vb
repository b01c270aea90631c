Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports System
Imports Newtonsoft.Json

''' <summary>
''' Base DashboardItem model
''' </summary>
Public Class LKDashboardItemModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    ''' <summary>
    ''' DashBoardItem
    ''' </summary>
    Public Property DashBoardItem As Guid

    ''' <summary>
    ''' DashBoardItemDsc
    ''' </summary>
    Public Property DashBoardItemDsc As String

    ''' <summary>
    ''' QueryID
    ''' </summary>
    Public Property QueryID As Guid

    ''' <summary>
    ''' XAxisOperator
    ''' </summary>
    Public Property XAxisOperator As Integer

    ''' <summary>
    ''' XAxisColumn
    ''' </summary>
    Public Property XAxisColumn As String

    ''' <summary>
    ''' YAxisOperator
    ''' </summary>
    Public Property YAxisOperator As Integer

    ''' <summary>
    ''' YAxisColumn
    ''' </summary>
    Public Property YAxisColumn As String

    ''' <summary>
    ''' Archive
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' The interface identifier is not stored separately. It is read from DashBoardItem on
    ''' every access, so it cannot be set and it changes whenever that key changes.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' ID mirrors DashBoardItem, the same key the sync form carries, so both forms of a
            ' dashboard item share one identifier.
            Return DashBoardItem
        End Get
    End Property
End Class
