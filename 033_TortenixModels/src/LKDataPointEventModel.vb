Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports System
Imports Newtonsoft.Json

''' <summary>
''' Base DataPointEvent model
''' </summary>
Public Class LKDataPointEventModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    ''' <summary>
    ''' DataPointEvent
    ''' </summary>
    Public Property DataPointEvent As Guid

    ''' <summary>
    ''' DataPoint
    ''' </summary>
    Public Property DataPoint As Guid

    ''' <summary>
    ''' DateTime
    ''' </summary>
    Public Property [DateTime] As DateTime

    ''' <summary>
    ''' ContactID
    ''' </summary>
    Public Property ContactID As Guid

    ''' <summary>
    ''' DataValue
    ''' </summary>
    Public Property DataValue As Integer

    ''' <summary>
    ''' DataXML
    ''' </summary>
    Public Property DataXML As String

    ''' <summary>
    ''' Archive
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID is derived from DataPointEvent rather than stored. To change a row's identifier, set
    ''' DataPointEvent.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' Archive on this form implements the interface, but the sync form of this record
            ' has no Archive member, so that flag is not among its data members.
            Return DataPointEvent
        End Get
    End Property
End Class
