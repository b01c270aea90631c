' Defines a serializable data point record tied to a campaign, holding an award value, a repeat
' flag and the events logged against it. The overrides present it as a tblDataPoint row keyed by
' DataPoint. AddDataPointEvent creates child events already linked to this point.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class DataPointModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property DataPoint As Guid
    <DataMember> Public Property DataPointDsc As String
    <DataMember> Public Property Campaign As Guid
    <DataMember> Public Property Award As Integer
    <DataMember> Public Property RecordRepeats As Boolean

    <DataMember> Public Property DataPointEventModels As List(Of DataPointEventModel)

    Sub New()
        Me.DataPoint = Guid.NewGuid
        Me.DataPointDsc = ""
        Me.Campaign = Nothing
        Me.Award = Nothing
        Me.RecordRepeats = Nothing
        Me.Archive = Nothing
        Me.DataPointEventModels = New List(Of DataPointEventModel)
    End Sub

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.DataPointDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblDataPoint"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.DataPoint
        End Get
    End Property

    Function AddDataPointEvent() As DataPointEventModel

        Dim _DataPointEvent As New DataPointEventModel

        ' Copies this point's current ID into the event, then adds the event to the list and
        ' returns it so the caller can fill in the contact, value and XML.
        _DataPointEvent.DataPoint = Me.DataPoint

        Me.DataPointEventModels.Add(_DataPointEvent)

        Return _DataPointEvent

    End Function

End Class
