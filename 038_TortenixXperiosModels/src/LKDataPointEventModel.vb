' Records one event against a data point: when it happened, the contact involved, an integer value
' and an XML payload kept as text, keyed for ILKRowBaseModel by the event Guid.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKDataPointEventModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property DataPointEvent As Guid
    <DataMember>
    Public Property DataPoint As Guid
    <DataMember>
    Public Property DateTime As DateTime
    <DataMember>
    Public Property ContactID As Guid
    <DataMember>
    Public Property DataValue As Integer
    <DataMember>
    Public Property DataXML As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID mirrors DataPointEvent, not DataPoint, so the event's own Guid is the row key rather than
    ''' the data point it refers to.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.DataPointEvent
        End Get
    End Property
End Class
