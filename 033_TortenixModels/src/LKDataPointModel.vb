Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports System
Imports Newtonsoft.Json

''' <summary>
''' Base DataPoint model
''' </summary>
Public Class LKDataPointModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    ''' <summary>
    ''' DataPoint
    ''' </summary>
    Public Property DataPoint As Guid

    ''' <summary>
    ''' DataPointDsc
    ''' </summary>
    Public Property DataPointDsc As String

    ''' <summary>
    ''' Campaign
    ''' </summary>
    Public Property Campaign As Guid

    ''' <summary>
    ''' Award
    ''' </summary>
    Public Property Award As Integer

    ''' <summary>
    ''' RecordRepeats
    ''' </summary>
    Public Property RecordRepeats As Boolean

    ''' <summary>
    ''' Archive
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' The identifier is the DataPoint key itself. Campaign is a separate Guid and is never
    ''' returned as ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' Assigning DataPoint changes ID at once, since nothing caches it.
            Return DataPoint
        End Get
    End Property
End Class
