' Holds one data point's settings as serializable properties (its campaign, an award value and a
' repeat-recording flag), and exposes an archive flag and a row key through ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' ID returns DataPoint, the key that LKDataPointEventModel.DataPoint holds for each recorded
''' event.
''' </summary>
Public Class LKDataPointModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property DataPoint As Guid
    <DataMember>
    Public Property DataPointDsc As String
    <DataMember>
    Public Property Campaign As Guid
    <DataMember>
    Public Property Award As Integer
    <DataMember>
    Public Property RecordRepeats As Boolean
    ''' <summary>
    ''' Archive has no DataMember attribute, so data-contract serialization omits it.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.DataPoint
        End Get
    End Property
End Class
